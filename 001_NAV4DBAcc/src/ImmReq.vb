' Holds one immunization requirement as a set of age, grade, birth-date, dose-age, dose-interval
' and effective-date limits, and checks a student's dose dates against it. The nine-character
' Flags string switches tests on with "X": positions 0–1 are the age bounds, 2–3 the age at dose,
' 4 the interval from the previous dose, 5–6 the grade bounds, 7 the dose-within period and 8 the
' interval from two doses back. CheckReq is the entry point: it runs the dose-independent gates in
' Meets_GAG_reqs, then either hands booster cases with primary doses to CheckReqBooster or walks
' the unused doses until one passes. Results come back through ByRef arguments (a numeric code, a
' reason text and a due date), and Calc_DueDate supplies the due date when no unused dose remains.
' CheckReq reads last_used as the first dose it may use and writes back the index after the dose
' it settled on, so a caller that reuses the variable makes later requirements start past the
' earlier ones' doses.
Option Compare Text

<System.Runtime.InteropServices.ComVisible(False)>
Public Class ImmReq
    Private lclCondition_No As Short
    ''' <summary>
    ''' Grade_from and Grade_to bound the student's grade, and Meets_GAG_reqs reads 13 as no bound;
    ''' gender is held as a single upper-case F or M, or blank for either.
    ''' </summary>
    Private lclImm_Type As Short, lclBorn_from As DateTime, lclBorn_to As DateTime, lclGrade_from As Short, lclGrade_to As Short, lclGender As String
    ''' <summary>
    ''' Minimum age on the assessment date (Age_from) and, on the next line, maximum age (Age_to),
    ''' each as years, months and days counted from birth; when all three parts are zero that bound
    ''' is not checked.
    ''' </summary>
    Private lclAge_from_yr As Short, lclAge_from_mo As Short, lclAge_from_day As Short
    Private lclAge_to_yr As Short, lclAge_to_mo As Short, lclAge_to_day As Short
    ''' <summary>
    ''' Age window for a dose, measured from birth: Dose_from is the earliest age and Dose_to, on
    ''' the next line, the latest. Years and months are added only when positive.
    ''' </summary>
    Private lclDose_from_yr As Short, lclDose_from_mo As Short, lclDose_from_day As Short
    Private lclDose_to_yr As Short, lclDose_to_mo As Short, lclDose_to_day As Short
    ''' <summary>
    ''' When Dose_Back_1 is set, an age-at-dose date is pulled back by (birth day − 1) days,
    ''' normally landing on the 1st of that month, and Dose_Back_2 goes one month further back. When
    ''' it applies, either one replaces the day offset; neither applies when the years and months
    ''' leave the date equal to the birth date.
    ''' </summary>
    Private lclDose_Back_1 As Boolean, lclDose_Back_2 As Boolean
    ''' <summary>
    ''' Minimum interval after an earlier dose. A True After_dose_Recommended stops a dose given too
    ''' soon from failing with -12.
    ''' </summary>
    Private lclAfter_dose_yr As Short, lclAfter_dose_mo As Short, lclAfter_dose_day As Short, lclAfter_dose_Recommended As Boolean
    ''' <summary>
    ''' The same kind of interval, measured from the dose two places back; Between2_dose_Recommended
    ''' likewise stops the -12 failure.
    ''' </summary>
    Private lclBetween2_dose_yr As Short, lclBetween2_dose_mo As Short, lclBetween2_dose_day As Short, lclBetween2_dose_Recommended As Boolean
    ''' <summary>
    ''' A value after 1/3/1900 makes any dose given on or after this date fail with -5.
    ''' </summary>
    Private lclAccept_before_date As DateTime
    ''' <summary>
    ''' Period after a dose within which the student must be assessed; past it, CheckReq reports -13
    ''' or -7.
    ''' </summary>
    Private lclDose_within_yr As Short, lclDose_within_mo As Short, lclDose_within_day As Short
    ''' <summary>
    ''' A value after 1/3/1900 rejects doses given before it with -6 and reports it as the due date.
    ''' </summary>
    Private lclInvalid_to As DateTime
    ''' <summary>
    ''' An assessment before Effective_date or after Ineffective_date makes Meets_GAG_reqs return
    ''' -13; a value of 1/1/1900 leaves that end open.
    ''' </summary>
    Private lclEffective_date As DateTime, lclIneffective_date As DateTime
    ''' <summary>
    ''' When not blank, CheckReq fails with -9 unless pathTaken contains this text.
    ''' </summary>
    Private lclRequiresPathItem As String
    ''' <summary>
    ''' One character per test. The evaluating methods index positions up to 8, so the string needs
    ''' at least nine characters or Substring throws.
    ''' </summary>
    Private lclFlags As String
    ''' <summary>
    ''' The defaults describe a requirement with no limits. Dates of 1/1/1900 count as unset because
    ''' the tests only act on dates after 1/3/1900, grade 13 means no grade bound and zero intervals
    ''' add nothing, while every flag starts switched on.
    ''' </summary>
    Public Sub New()
        lclCondition_No = 0
        lclImm_Type = 1
        lclBorn_from = New DateTime(1900, 1, 1)
        lclBorn_to = New DateTime(1900, 1, 1)
        lclGrade_from = 13
        lclGrade_to = 13
        lclGender = ""

        lclAge_from_yr = 0
        lclAge_from_mo = 0
        lclAge_from_day = 0
        lclAge_to_yr = 0
        lclAge_to_mo = 0
        lclAge_to_day = 0
        lclDose_from_yr = 0
        lclDose_from_mo = 0
        lclDose_from_day = 0
        lclDose_to_yr = 0
        lclDose_to_mo = 0
        lclDose_to_day = 0
        lclDose_Back_1 = False
        lclDose_Back_2 = False
        lclAfter_dose_yr = 0
        lclAfter_dose_mo = 0
        lclAfter_dose_day = 0
        lclAfter_dose_Recommended = False
        lclBetween2_dose_yr = 0
        lclBetween2_dose_mo = 0
        lclBetween2_dose_day = 0
        lclBetween2_dose_Recommended = False
        lclAccept_before_date = New DateTime(1900, 1, 1)
        lclDose_within_yr = 0
        lclDose_within_mo = 0
        lclDose_within_day = 0
        lclInvalid_to = New DateTime(1900, 1, 1)
        lclEffective_date = New DateTime(1900, 1, 1)
        lclIneffective_date = New DateTime(1900, 1, 1)
        lclRequiresPathItem = ""
        lclFlags = "XXXXXXXXX"

    End Sub

    ''' <summary>
    ''' Returns when the next dose falls due, trying the flagged tests in position order. It returns
    ''' the minimum age at dose (position 2) when no dose has reached it yet, or the end of the
    ''' interval after the last dose (4) or after the next-to-last dose (8) once AssessDate has
    ''' reached it. If none of these applies it returns AssessDate. The last entries of dates_col
    ''' are taken as the most recent doses.
    ''' </summary>
    Public Function Calc_DueDate(ByVal dates_col As ObjectModel.Collection(Of DateTime), ByVal dob As DateTime, ByVal AssessDate As DateTime) As DateTime
        Dim start_pos, pos As Integer
        Dim tempdate As DateTime
        start_pos = 0
        ' The scan begins at the first X. start_pos moves only after each search, so that first
        ' position is examined twice before the scan goes on; both passes give the same outcome
        ' because each case reads only the arguments and properties.
        pos = Flags.IndexOf("X"c, start_pos)
        Do While pos > -1
            Select Case pos
                Case 2
                    'Check for Dose_From in dose requirements (due before this date)
                    tempdate = dob
                    If Dose_from_yr > 0 Then
                        tempdate = tempdate.AddYears(Dose_from_yr)
                    End If
                    If Dose_from_mo > 0 Then
                        tempdate = tempdate.AddMonths(Dose_from_mo)
                    End If
                    ' Example: dob 15 Mar 2010 with Dose_from_yr 1 gives 15 Mar 2011. Dose_Back_1
                    ' subtracts 14 days to reach 1 Mar 2011, and Dose_Back_2 goes to 15 Feb 2011
                    ' and then to 1 Feb 2011. The offset uses dob.Day, so when AddMonths has
                    ' clamped the day the result lands before the 1st: dob 31 Jan 2010 plus one
                    ' month is 28 Feb 2010, which becomes 29 Jan 2010.
                    If Me.Dose_Back_1 AndAlso tempdate <> dob Then
                        tempdate = tempdate.AddDays(1 - dob.Day)
                    ElseIf Dose_Back_2 AndAlso tempdate <> dob Then
                        tempdate = tempdate.AddMonths(-1)
                        tempdate = tempdate.AddDays(1 - dob.Day)
                    ElseIf Dose_from_day <> 0 Then
                        tempdate = tempdate.AddDays(Dose_from_day)
                    End If
                    ' An unchanged date means no minimum age is configured, so the case is
                    ' skipped; otherwise the minimum-age date is due only while the latest dose is
                    ' still earlier than it.
                    If tempdate <> dob Then
                        If dates_col.Count = 0 Then
                            Return tempdate
                        ElseIf dates_col(dates_col.Count - 1) < tempdate Then
                            Return tempdate
                        End If
                    End If
                ' The last dose counts only if it falls after birth. The due date is that dose
                ' plus the interval, and it is returned only once AssessDate has reached it;
                ' otherwise the scan moves on.
                Case 4
                    'Check for After_Dose vs. Last Dose of previous immunization for requirement due date
                    If dates_col.Count > 0 AndAlso dates_col(dates_col.Count - 1) > dob Then
                        'Student has had at least one dose
                        tempdate = dates_col(dates_col.Count - 1)
                        If After_dose_yr > 0 Then
                            tempdate = tempdate.AddYears(After_dose_yr)
                        End If
                        If After_dose_mo > 0 Then
                            tempdate = tempdate.AddMonths(After_dose_mo)
                        End If
                        If After_dose_day <> 0 Then
                            tempdate = tempdate.AddDays(After_dose_day)
                        End If
                        If AssessDate >= tempdate Then
                            Return tempdate
                        End If
                    End If
                ' Needs at least two doses; the interval runs from the next-to-last one, and its
                ' end is returned only once AssessDate has reached it.
                Case 8
                    'Check for Between2_Dose vs. Next-to-Last Dose of previous immunization for requirement due date
                    If dates_col.Count > 1 Then
                        'Student has had at least two doses
                        tempdate = dates_col(dates_col.Count - 2)
                        If Between2_dose_yr > 0 Then
                            tempdate = tempdate.AddYears(Between2_dose_yr)
                        End If
                        If Between2_dose_mo > 0 Then
                            tempdate = tempdate.AddMonths(Between2_dose_mo)
                        End If
                        If Between2_dose_day <> 0 Then
                            tempdate = tempdate.AddDays(Between2_dose_day)
                        End If
                        If AssessDate >= tempdate Then
                            Return tempdate
                        End If
                    End If
            End Select
            pos = Flags.IndexOf("X"c, start_pos)
            start_pos = pos + 1
        Loop
        'some part of requirement hasn't been met
        Return AssessDate
    End Function

    ''' <summary>
    ''' Returns False only when Meets_GAG_reqs or the path check rejects the requirement; every
    ''' other outcome returns True, with the code in retval, the text in reasonFailed and a date in
    ''' dueDate. dueDate is also the ByRef target of Meets_GAG_reqs, so a grade or minimum-age date
    ''' set there stays as the starting due date for the later steps.
    ''' </summary>
    Public Function CheckReq(ByRef vac As ImmVaccine, ByVal dates_col As ObjectModel.Collection(Of DateTime), ByVal prmry_dates As ObjectModel.Collection(Of DateTime), ByVal gndr As String, ByVal dob As DateTime, ByVal grd As Short, ByVal AssessDate As DateTime, ByRef last_used As Integer, ByRef retval As Integer, ByRef reasonFailed As String, ByRef dueDate As DateTime, ByRef pathTaken As List(Of String)) As Boolean
        Dim i, pos, start_pos As Integer
        'test for requirement:
        'if meets requirement and has previous vaccine treatment dates_col(0) to dates_col(last_used-1)
        'Retval =0: meets requirement
        'Retval=-2: not in grade range
        'Retval=-5: receipt of required vaccine prior to proscribed grandfathered date
        'Retval=-6: valid through date (invalid)
        'Retval=-7: dose(dates_col.Count) due date
        'Retval=-8: No doses (required)
        'Retval=-10: received prior to min interval
        'Retval=-11: received after max interval (at this point it can no longer be given)
        'Retval=-12: received after max interval (hasn't received, but it can still be given)
        'Retval=-13: Not received within required time period
        'Retval=-3, -4: initial tests don't match (required)
        'Retval=-9: path requirement not met (hasn't received required vaccine)
        'Retval=+1: meets requirement and is last occurrence of previous vaccine
        'Retval=0: meets requirement and not last occurrence of previous vaccine
        'Retval=last_used: already handled
        Dim tmpdate As Date
        ' Holds the failure code of the first dose examined; it stays -8 if the loop never records
        ' one.
        Dim retval_pos As Integer = -8
        reasonFailed = ""
        dueDate = New Date(1900, 1, 1)
        ' Codes -1 to -4 and -13 come from here; a grade or age date left in dueDate is cleared
        ' only when this gate fails.
        retval = Meets_GAG_reqs(dates_col, gndr, dob, grd, AssessDate, reasonFailed, dueDate)
        If retval <> 0 Then
            dueDate = New Date(1900, 1, 1)
            Return False
        End If
        ' Type 0 passes with code 6 without looking at any dose.
        If Imm_Type = 0 Then
            retval = 6
            dueDate = New Date(1900, 1, 1)
            Return True
        End If
        ' RequiresPathItem is trimmed only to test whether it is blank; List.Contains then
        ' compares the untrimmed text exactly, case included.
        If RequiresPathItem.Trim.Length > 0 AndAlso Not pathTaken.Contains(RequiresPathItem) Then
            retval = -9
            dueDate = New Date(1900, 1, 1)
            Return False
        End If
        Dim last_i, last_i_needed As Integer
        ' Type 3 is treated as a booster. With primary doses, CheckReqBooster decides the result
        ' and the loop below is left empty; without them, only the latest entry of dates_col is
        ' tested.
        If Me.Imm_Type = 3 Then
            'Booster
            If prmry_dates.Count > 0 Then
                'handle as Between2_Dose
                CheckReqBooster(dates_col, prmry_dates, dob, AssessDate,
                                                    last_used, retval, reasonFailed, dueDate)
                ' With the For running 0 To -1 no iteration happens and i stays 0, so last_used
                ' becomes 1 on both the pass and the fail path, and a final 0 still becomes 1.
                last_i = 0
                last_i_needed = -1
                retval_pos = retval
            Else
                ' last_i and last_i_needed both point at the newest dose, so the loop runs exactly
                ' once; with no doses at all the result is -11 and dueDate is AssessDate.
                last_i = dates_col.Count - 1
                If last_i < 0 Then
                    'no previous dose
                    last_used = last_i + 1
                    retval = -11
                    reasonFailed = "No previous dose"
                    If last_i = 0 Then
                        'Get first requirement date
                        dueDate = dates_col(0)
                        dueDate = dueDate.AddYears(After_dose_yr)
                        dueDate = dueDate.AddMonths(After_dose_mo)
                        dueDate = dueDate.AddDays(After_dose_day)
                    Else
                        dueDate = AssessDate
                    End If
                    Return True
                End If
                last_i_needed = last_i
            End If
        Else
            ' last_used can reach the dose count when earlier requirements have used every dose,
            ' and last_i_needed below last_i then means nothing is left to test. Example: three
            ' doses with last_used 3 give last_i 3 and last_i_needed 2.
            last_i = last_used
            last_i_needed = dates_col.Count - 1
            If last_i < 0 Then last_i = 0
            If last_i_needed > dates_col.Count - 1 Then
                last_i_needed = dates_col.Count - 1
            End If
            If last_i_needed < 0 Then last_i_needed = -1

            If last_i_needed < last_i Then
                ' With position 7 on, the requirement stays open until the Dose_within period
                ' after the latest dose runs out. Example: latest dose 1 Mar 2023 and
                ' Dose_within_mo 6 give code 5 before 1 Sep 2023, and from then on -7 with 1 Sep
                ' 2023 due.
                If Me.Flags.Substring(7, 1) = "X" AndAlso dates_col.Count > 0 Then
                    'Within X months of last dose
                    tmpdate = dates_col(dates_col.Count - 1)
                    If Me.Dose_within_yr > 0 Then tmpdate = tmpdate.AddYears(Me.Dose_within_yr)
                    If Me.Dose_within_mo > 0 Then tmpdate = tmpdate.AddMonths(Me.Dose_within_mo)
                    If Me.Dose_within_day > 0 Then tmpdate = tmpdate.AddDays(Me.Dose_within_day)
                    If AssessDate < tmpdate Then
                        'not yet within time limit, student to be considered up-to-date but not complete
                        retval = 5
                        reasonFailed = "Passed as up-to-date, but not completed."
                        dueDate = New Date(1900, 1, 1)
                    Else
                        'no longer within time limit, student needs more doses of this immunization
                        reasonFailed = SharedFns.numberth(last_i + 1) & " dose due (" & tmpdate.ToString("M/d/yy") & ")."
                        ' dueDate only ever moves later here, so a later gate date from
                        ' Meets_GAG_reqs is kept.
                        If dueDate < tmpdate Then dueDate = tmpdate
                        retval = -7
                    End If
                ElseIf dates_col.Count > 0 Then
                    'get due date for this immunization, or verify it can be given at all
                    dueDate = Calc_DueDate(dates_col, dob, AssessDate)
                    reasonFailed = SharedFns.numberth(last_i + 1) & " dose due (" & dueDate.ToString("M/d/yy") & ")."
                    retval = -7
                Else
                    ' No doses at all: the result is -2 once the student's grade has reached
                    ' Grade_from, otherwise -8. AssessDate becomes the due date only if no gate
                    ' date was set, since the test against 1/3/1900 catches the 1/1/1900 default.
                    If Me.Grade_from <= grd Then
                        reasonFailed = "Vaccine required in " & SharedFns.Convert_Grade(grd) & " grade."
                        If dueDate < #1/3/1900# Then dueDate = AssessDate
                        retval = -2
                    Else
                        reasonFailed = "No doses for this vaccine."
                        If dueDate < #1/3/1900# Then dueDate = AssessDate
                        retval = -8
                    End If
                End If
                Return True
            End If
        End If

        ' Tests each unused dose in order. The first one that passes ends the loop and failures
        ' move on to the next dose; a first dose (i = 0) skips the interval cases 4 and 8, so it
        ' passes unless the age-at-dose checks reject it.
        For i = last_i To last_i_needed
            'i is actually added to previously found last_i (=last_used)
            retval = 0
            start_pos = 0
            pos = -1
            ' pos -1 runs the date-validity checks first, and each later pass takes the next X
            ' found from start_pos. Cases 2 and 3 reuse pos for the day offset in the message;
            ' this does not disturb the scan because the search index is kept in start_pos.
            ' Positions 0, 1, 5 and 6 have no case here because Meets_GAG_reqs handles them.
            Do
                Select Case pos
                    Case -1
                        ' Either check ends the whole method at once and leaves last_used
                        ' unchanged.
                        If Accept_before_date > #1/3/1900# AndAlso Accept_before_date <= dates_col(i) Then
                            reasonFailed = "Failed Grandfathering date"
                            retval = -5
                            Return True
                        End If
                        If Invalid_to > #1/3/1900# AndAlso Invalid_to > dates_col(i) Then
                            dueDate = Invalid_to
                            reasonFailed = "Dose " & (i + 1).ToString & " is not valid since it is before " & dueDate.ToString("M/d/yy") & "."
                            retval = -6
                            Return True
                        End If
                    Case 2  'DoseFromPos
                        'Check for Dose_From in dose requirements (due before this date)
                        tmpdate = dob
                        If Dose_from_yr > 0 Then
                            tmpdate = tmpdate.AddYears(Dose_from_yr)
                        End If
                        If Dose_from_mo > 0 Then
                            tmpdate = tmpdate.AddMonths(Dose_from_mo)
                        End If
                        If Me.Dose_Back_1 AndAlso tmpdate <> dob Then
                            ' pos becomes the day offset shown in the message: Dose_Back_1 with a
                            ' birth day of 15 gives -14, and Dose_Back_2 subtracts a further 30
                            ' for the month back, giving -44.
                            pos = 1 - dob.Day
                            tmpdate = tmpdate.AddDays(1 - dob.Day)
                        ElseIf Dose_Back_2 AndAlso tmpdate <> dob Then
                            tmpdate = tmpdate.AddMonths(-1)
                            tmpdate = tmpdate.AddDays(1 - dob.Day)
                            pos = 1 - dob.Day - 30
                        ElseIf Me.Dose_from_day <> 0 Then
                            tmpdate = tmpdate.AddDays(Dose_from_day)
                            pos = Dose_from_day
                        Else
                            pos = 0
                        End If
                        If tmpdate <> dob Then
                            ' A dose given before the minimum age fails with -10, and that age
                            ' date becomes the due date.
                            If dates_col(i) < tmpdate Then
                                dueDate = tmpdate
                                reasonFailed = "Dose " & (i + 1).ToString & " is not valid since it must be after " & get_Age_Descrip(Dose_from_yr, Dose_from_mo, pos) & "."
                                retval = -10		'DoseBeforePos
                            End If
                        End If
                    Case 3  'DoseToPos
                        tmpdate = dob
                        If Dose_to_yr > 0 Then
                            tmpdate = tmpdate.AddYears(Dose_to_yr)
                        End If
                        If Dose_to_mo > 0 Then
                            tmpdate = tmpdate.AddMonths(Dose_to_mo)
                        End If
                        If Dose_Back_1 AndAlso tmpdate <> dob Then
                            pos = 1 - dob.Day
                            tmpdate = tmpdate.AddDays(1 - dob.Day)
                        ElseIf Dose_Back_2 AndAlso tmpdate <> dob Then
                            tmpdate = tmpdate.AddMonths(-1)
                            tmpdate = tmpdate.AddDays(1 - dob.Day)
                            pos = 1 - dob.Day - 30
                        ElseIf Me.Dose_to_day <> 0 Then
                            tmpdate = tmpdate.AddDays(Dose_to_day)
                            pos = Dose_to_day
                        Else
                            pos = 0
                        End If
                        If tmpdate <> dob Then
                            ' A dose given after the maximum age fails with -11, and dueDate is
                            ' raised to at least today.
                            If dates_col(i) > tmpdate Then
                                If dueDate < System.DateTime.Today Then dueDate = System.DateTime.Today
                                reasonFailed = "Dose " & (i + 1).ToString & " is not valid since it must be before " & get_Age_Descrip(Dose_to_yr, Dose_to_mo, pos) & "."
                                retval = -11
                            End If
                        End If
                    Case 4  'AfterDosePos
                        Dim have_prev_dose As Boolean
                        ' The interval is measured from the dose just before the first unused one
                        ' (last_i - 1) for every i, or from dose i - 1 when none was used before.
                        ' For boosters it is measured from dose i itself.
                        If i <= 0 Then
                            have_prev_dose = False
                        Else
                            have_prev_dose = True
                            If Me.Imm_Type = 3 Then
                                tmpdate = dates_col(i)
                            ElseIf last_i - 1 >= 0 Then
                                tmpdate = dates_col(last_i - 1)
                            Else
                                tmpdate = dates_col(i - 1)
                            End If
                        End If
                        ' Example: doses on 1 Jan and 1 Mar 2020, last_used 1 and After_dose_mo 1.
                        ' For i 1 the reference is 1 Jan and the interval ends 1 Feb, so once
                        ' AssessDate reaches 1 Feb the 1 Mar dose passes with 0.
                        If have_prev_dose Then
                            Dim append_str = ""
                            If Me.After_dose_yr > 0 Then
                                tmpdate = tmpdate.AddYears(Me.After_dose_yr)
                                append_str = Me.After_dose_yr.ToString & " yr"
                                If Me.After_dose_yr > 1 Then append_str = append_str & "s"
                            End If
                            If Me.After_dose_mo > 0 Then
                                tmpdate = tmpdate.AddMonths(Me.After_dose_mo)
                                If append_str.Length > 0 Then
                                    append_str = append_str & ", "
                                End If
                                append_str = append_str & Me.After_dose_mo.ToString & " mo"
                                If Me.After_dose_mo > 1 Then append_str = append_str & "s"
                            End If
                            If Me.After_dose_day <> 0 Then
                                tmpdate = tmpdate.AddDays(Me.After_dose_day)
                            End If
                            ' For boosters the interval runs from the dose itself. Before it ends
                            ' the dose passes with 1; after that a new booster is due with -12,
                            ' unless the interval is only recommended.
                            If Imm_Type = 3 Then
                                If AssessDate < tmpdate Then
                                    'passing requirement, but not ready to advance
                                    If retval >= 0 Then retval = 1
                                ElseIf Not Me.After_Dose_Recommended Then
                                    'passing and ready to advance, but booster required
                                    If dueDate < tmpdate Then
                                        dueDate = tmpdate
                                    End If
                                    If append_str.Length > 0 Then
                                        reasonFailed = "More than " & append_str & " since last dose; booster required."
                                    Else
                                        reasonFailed = "Time since last dose is not adequate; booster required."
                                    End If
                                    retval = -12
                                End If
                            Else
                                ' AssessDate still inside the interval: code 5 replaces any result
                                ' except -1 through -6, so a dose that failed an age-at-dose check
                                ' (-10 or -11) is also reported as 5.
                                If AssessDate < tmpdate Then
                                    'student has had the last dose recently enough to meet this requirement, but not enough to meet the next vaccine
                                    If retval > -1 OrElse retval < -6 Then
                                        'student will meet next shot, but has it show up as up-to-date, but not complete
                                        retval = 5
                                        reasonFailed = "Dose " & (i + 1).ToString & " makes this student up-to-date, but not complete."
                                    End If
                                ElseIf dates_col(i) >= tmpdate Then
                                    If Me.Flags.Substring(8, 1) = "X" Then
                                        'Dose Within takes priority (student must receive this dose before a specified date)
                                        'so do nothing, just return relevant error, already set
                                    ElseIf retval >= 0 Then
                                        retval = 0
                                    End If
                                ElseIf Not Me.After_Dose_Recommended Then
                                    ' Keeps the latest due date seen, and the message names the
                                    ' interval built above, for example "1 yr, 6 mos".
                                    retval = -12 'fail
                                    If dueDate < tmpdate Then
                                        dueDate = tmpdate
                                    End If
                                    If append_str.Length > 0 Then
                                        reasonFailed = "Dose " & (i + 1).ToString & " is not valid because less than " & append_str & " since last dose."
                                    Else
                                        reasonFailed = "Dose " & (i + 1).ToString & " is not valid because time since last dose is not adequate."
                                    End If
                                ElseIf retval > 0 Then
                                    'Not After_Dose, but with recommended set, ok
                                    retval = 0
                                End If
                            End If
                        End If
                        If i > 0 AndAlso Not have_prev_dose Then
                            retval = -12 'fail
                            If dueDate < tmpdate Then
                                dueDate = tmpdate
                            End If
                            reasonFailed = "Dose " & (i + 1).ToString & " has no previous treatment, but needs one."
                        End If
                    Case 7  'DoseWithin
                        'Check for within X months/years of date given
                        'If it's outside the X-time-period, then there is a problem
                        tmpdate = dates_col(i)
                        If Dose_within_yr > 0 Then tmpdate = tmpdate.AddYears(Dose_within_yr)
                        If Dose_within_mo > 0 Then tmpdate = tmpdate.AddMonths(Dose_within_mo)
                        If Dose_within_day > 0 Then tmpdate = tmpdate.AddDays(Dose_within_day)
                        ' Only the last available dose is judged against the period. Inside it the
                        ' result is 5 with dueDate cleared, unless an earlier check already
                        ' failed; past it the result is -13, with the end of the period due.
                        If i >= last_i_needed Then
                            If AssessDate < tmpdate Then
                                'not yet-unless he's not received previous vaccine
                                If retval >= 0 Then
                                    reasonFailed = "Dose " & (i + 1).ToString & " makes this student up-to-date, but not complete."
                                    retval = 5
                                    dueDate = New Date(1900, 1, 1)
                                End If
                            Else
                                retval = -13

                                If dueDate < tmpdate Then
                                    dueDate = tmpdate
                                End If
                                reasonFailed = "Dose " & (i + 1).ToString & " is not valid because it was not received within the allotted time."
                            End If
                        End If
                    Case 8  'boosters/Between_2_doses
                        Dim have_prev_dose_2 As Boolean
                        ' Needs two doses before dose i. The reference is dates_col(last_i - 2)
                        ' for every i, dose i - 2 when fewer than two were used before, or dose i
                        ' itself for boosters.
                        If i <= 1 Then
                            have_prev_dose_2 = False
                        Else
                            have_prev_dose_2 = True
                            If Me.Imm_Type = 3 Then
                                tmpdate = dates_col(i)
                            ElseIf last_i - 2 >= 0 Then
                                tmpdate = dates_col(last_i - 2)
                            Else
                                tmpdate = dates_col(i - 2)
                            End If
                        End If
                        ' Example: doses on 1 Jan, 1 Feb and 1 Aug 2020, last_used 2 and
                        ' Between2_dose_mo 6. For i 2 the reference is 1 Jan and the interval ends
                        ' 1 Jul, so once AssessDate reaches 1 Jul the 1 Aug dose passes.
                        If have_prev_dose_2 Then
                            'get any Between_2_dose period
                            If Me.Between2_dose_yr > 0 Then tmpdate = tmpdate.AddYears(Me.Between2_dose_yr)
                            If Me.Between2_dose_mo > 0 Then tmpdate = tmpdate.AddMonths(Me.Between2_dose_mo)
                            If Me.Between2_dose_day <> 0 Then tmpdate = tmpdate.AddDays(Me.Between2_dose_day)
                            If Imm_Type = 3 Then
                                If AssessDate < tmpdate Then
                                    'passing requirement, but not ready for next
                                    If retval >= 0 Then retval = 1
                                ElseIf Not Me.Between2_dose_Recommended Then
                                    retval = -12 'fail
                                    If dueDate < tmpdate Then
                                        dueDate = tmpdate
                                    End If
                                    reasonFailed = "Booster is not valid because time since second dose previous is not adequate."
                                End If
                            Else
                                ' For other types: inside the interval the result is 5 unless a
                                ' check already failed; a dose on or after the interval end turns
                                ' a positive code back to 0; a dose given too early fails with -12
                                ' unless the interval is only recommended.
                                If AssessDate < tmpdate Then
                                    'student has had previous dose recently enough to meet this requirement, but not enough to have received the next
                                    If retval >= 0 Then
                                        reasonFailed = "Dose " & (i + 1).ToString & " makes this student up-to-date, but not complete."
                                        retval = 5
                                    End If
                                ElseIf dates_col(i) >= tmpdate Then
                                    'student has had previous dose recently enough to meet this requirement, AND has received this dose-ok
                                    If retval > 0 Then retval = 0
                                ElseIf Not Me.Between2_dose_Recommended Then
                                    retval = -12 'fail
                                    If dueDate < tmpdate Then
                                        dueDate = tmpdate
                                    End If
                                    reasonFailed = "Dose " & (i + 1).ToString & " is not valid because time since second dose previous is not adequate."
                                ElseIf retval > 0 Then
                                    'Between_2_doses, but with recommended set, still ok
                                    retval = 0
                                End If
                            End If
                        End If
                        If i > 1 AndAlso Not have_prev_dose_2 Then
                            retval = -12 'fail
                            If dueDate < tmpdate Then
                                dueDate = tmpdate
                            End If
                            reasonFailed = "Dose " & (i + 1).ToString & " has no treatment two doses previous, but needs one."
                        End If
                End Select
                pos = Flags.IndexOf("X"c, start_pos)
                start_pos = pos + 1
            Loop Until pos <= -1

            Call SafeNativeMethods.Do_Events()

            ' Only the first dose's failure is kept in retval_pos, and a later dose can still
            ' pass. Example: dose 2 fails with -12 and dose 3 with -10, so the method reports -12.
            If retval < 0 Then
                'At some point this requirement lost, no doses passing
                If i = last_i Then 'first occurrence, record
                    retval_pos = retval
                End If
            Else

                Exit For
            End If
        Next
        ' On a pass, last_used points past the passing dose. On a failure the first dose's code is
        ' reported and last_used moves one past last_i, so the next requirement starts after the
        ' first dose tried here.
        If retval >= 0 Then
            last_used = i + 1
        Else
            retval = retval_pos
            last_used = last_i + 1
        End If
        ' Types 2 and 3 report a plain pass as 1 rather than 0.
        If retval = 0 Then
            'booster immunization and all doses met, go to 1
            If Me.Imm_Type = 2 OrElse Me.Imm_Type = 3 Then retval = 1
        End If
        Return True
    End Function
    ''' <summary>
    ''' Checks booster doses (booster_col) against the primary series (prmry_dates) using the same
    ''' flag positions as CheckReq. It stops at the first booster that passes; otherwise the last
    ''' booster's result stands. CheckReq calls it only with at least one primary date, and case 7
    ''' reads the latest primary date without checking for one. booster_col is a reference, so the
    ''' caller sees the placeholder added below until the Clear at the end; every early Return
    ''' happens only when real boosters exist, so the placeholder is always removed.
    ''' </summary>
    Public Sub CheckReqBooster(ByVal booster_col As ObjectModel.Collection(Of DateTime),
         ByVal prmry_dates As ObjectModel.Collection(Of DateTime),
         ByVal dob As DateTime, ByVal AssessDate As DateTime,
         ByRef last_used As Integer, ByRef retval As Integer, ByRef reasonFailed As String, ByRef dueDate As DateTime)
        'test for requirement:
        'if meets requirement and has previous vaccine treatment prmary_dates(0) to prmary_dates(last_used-1)
        'Retval =0: meets requirement
        'Retval=-2: not in grade range
        'Retval=-5: receipt of required vaccine prior to proscribed grandfathered date
        'Retval=-6: valid through date (invalid)
        'Retval=-7: dose(prmary_dates.Count) due date
        'Retval=-8: No doses (required)
        'Retval=-10: received prior to min interval
        'Retval=-11: received after max interval (at this point it can no longer be given)
        'Retval=-12: received after max interval (hasn't received, but it can still be given)
        'Retval=-13: Not received within required time period
        'Retval=-3, -4: initial tests don't match (required)
        'Retval=+1: meets requirement and is last occurrence of previous vaccine
        'Retval=0: meets requirement and not last occurrence of previous vaccine
        'Retval=last_used: already handled
        Dim pos, join_pos As Integer
        Dim i As Integer = 0
        Dim tmpdate As Date
        Dim test_boosters = (booster_col.Count > 0)
        Dim have_prev_dose_1 = (prmry_dates.Count > 0)
        ' With no boosters, a single 1/1/1900 placeholder lets the loop run once so the cases can
        ' set due dates, starting from -8. With boosters, -99 marks that no case has set a result
        ' yet.
        If Not test_boosters Then
            booster_col.Add(New Date(1900, 1, 1))
            retval = -8
            reasonFailed = "Booster shot due."
        Else
            retval = -99
        End If
        Dim have_last_dose As Boolean = False
        For i = 0 To booster_col.Count - 1
            pos = 0
            join_pos = -1
            Do
                Select Case join_pos
                    Case -1
                        ' The grandfathering and validity checks apply only to real booster dates,
                        ' and either failure returns at once.
                        If test_boosters Then
                            If Accept_before_date > #1/3/1900# AndAlso Accept_before_date <= booster_col(i) Then
                                reasonFailed = "Failed Grandfathering date"
                                retval = -5
                                Return
                            ElseIf Invalid_to > #1/3/1900# AndAlso Invalid_to > booster_col(i) Then
                                dueDate = Invalid_to
                                reasonFailed = "Dose " & (i + 1).ToString & " is not valid since it is before " & dueDate.ToString("M/d/yy") & "."
                                retval = -6
                                Return
                            End If
                        End If
                    Case 2
                        have_last_dose = True
                        tmpdate = dob
                        If Dose_from_yr > 0 Then
                            tmpdate = tmpdate.AddYears(Dose_from_yr)
                        End If
                        If Dose_from_mo > 0 Then
                            tmpdate = tmpdate.AddMonths(Dose_from_mo)
                        End If
                        If Me.Dose_Back_1 AndAlso tmpdate <> dob Then
                            pos = 1 - dob.Day
                            tmpdate = tmpdate.AddDays(1 - dob.Day)
                        ElseIf Me.Dose_Back_2 AndAlso tmpdate <> dob Then
                            tmpdate = tmpdate.AddMonths(-1)
                            tmpdate = tmpdate.AddDays(1 - dob.Day)
                            pos = 1 - dob.Day - 30
                        ElseIf Me.Dose_from_day <> 0 Then
                            tmpdate = tmpdate.AddDays(Dose_from_day)
                            pos = Dose_from_day
                        Else
                            pos = 0
                        End If
                        ' A booster counts as too early (-10) only when both it and AssessDate
                        ' fall before the minimum-age date; with no booster, that date becomes the
                        ' due date.
                        If test_boosters Then
                            If tmpdate <> dob Then
                                If booster_col(i) < tmpdate AndAlso AssessDate < tmpdate Then
                                    dueDate = tmpdate
                                    reasonFailed = "Booster dose is not valid since it must be after " & get_Age_Descrip(Dose_from_yr, Dose_from_mo, pos) & "."
                                    retval = -10		'DoseBeforePos
                                Else
                                    retval = 0
                                End If
                            Else
                                retval = 0
                            End If
                        Else
                            dueDate = tmpdate
                        End If
                    Case 3
                        have_last_dose = True
                        If test_boosters Then
                            tmpdate = dob
                            If Dose_to_yr > 0 Then tmpdate = tmpdate.AddYears(Dose_to_yr)
                            If Dose_to_mo > 0 Then tmpdate = tmpdate.AddMonths(Dose_to_mo)
                            If Dose_Back_1 AndAlso tmpdate <> dob Then
                                pos = 1 - dob.Day
                                tmpdate = tmpdate.AddDays(1 - dob.Day)
                            ElseIf Dose_Back_2 AndAlso tmpdate <> dob Then
                                tmpdate = tmpdate.AddMonths(-1)
                                tmpdate = tmpdate.AddDays(1 - dob.Day)
                                pos = 1 - dob.Day - 30
                            ElseIf Me.Dose_to_day <> 0 Then
                                tmpdate = tmpdate.AddDays(Dose_to_day)
                                pos = Dose_to_day
                            Else
                                pos = 0
                            End If
                            If tmpdate <> dob Then
                                ' A booster fails as too late (-11) only when both it and
                                ' AssessDate are past the maximum-age date.
                                If booster_col(i) > tmpdate AndAlso AssessDate > tmpdate Then
                                    If dueDate < System.DateTime.Today Then dueDate = System.DateTime.Today
                                    reasonFailed = "Booster dose is not valid since it must be before " & get_Age_Descrip(Dose_to_yr, Dose_to_mo, pos) & "."
                                    retval = -11
                                Else
                                    retval = 0
                                End If
                            Else
                                retval = 0
                            End If
                        ElseIf dueDate < System.DateTime.Today Then
                            dueDate = System.DateTime.Today
                        End If
                    Case 4
                        have_last_dose = True
                        ' The interval runs from the latest primary dose. Example: last primary
                        ' dose 1 Jun 2015 with After_dose_yr 10 gives 1 Jun 2025. If there is no
                        ' booster, or the latest booster is older than that primary dose, an
                        ' earlier AssessDate passes; a later one sets -12 with 1 Jun 2025 due,
                        ' unless the interval is only recommended.
                        If have_prev_dose_1 Then
                            'get any After_Dose period
                            tmpdate = prmry_dates(prmry_dates.Count - 1)
                            Dim append_str = ""
                            If Me.After_dose_yr > 0 Then
                                tmpdate = tmpdate.AddYears(Me.After_dose_yr)
                                append_str = Me.After_dose_yr.ToString & " yr"
                                If Me.After_dose_yr > 1 Then append_str = append_str & "s"
                            End If
                            If Me.After_dose_mo > 0 Then
                                tmpdate = tmpdate.AddMonths(Me.After_dose_mo)
                                If append_str.Length > 0 Then
                                    append_str = append_str & ", "
                                End If
                                append_str = append_str & Me.After_dose_mo.ToString & " mo"
                                If Me.After_dose_mo > 1 Then append_str = append_str & "s"
                            End If
                            If Me.After_dose_day <> 0 Then
                                tmpdate = tmpdate.AddDays(Me.After_dose_day)
                            End If
                            If prmry_dates(prmry_dates.Count - 1) > booster_col(booster_col.Count - 1) OrElse Not test_boosters Then
                                If AssessDate < tmpdate Then
                                    'passing requirement, but not ready to advance
                                    If retval >= 0 Then
                                        retval = 1
                                    Else
                                        retval = 0
                                    End If
                                ElseIf Not Me.After_Dose_Recommended Then
                                    'passing and ready to advance, but booster required
                                    If dueDate < tmpdate Then dueDate = tmpdate
                                    If append_str.Length > 0 Then
                                        reasonFailed = "More than " & append_str & " since last dose; booster required."
                                    Else
                                        reasonFailed = "Time since last dose is not adequate; booster required."
                                    End If
                                    retval = -12
                                End If
                            Else
                                'normal operation
                                If booster_col(i) > tmpdate AndAlso AssessDate > tmpdate Then
                                    If retval >= 0 Then
                                        retval = 1
                                    Else
                                        retval = 0
                                    End If
                                Else
                                    If Not After_Dose_Recommended Then
                                        'booster not yet received after the required time since the last dose
                                        If dueDate < tmpdate Then dueDate = tmpdate
                                        If append_str.Length > 0 Then
                                            reasonFailed = "More than " & append_str & " since last dose; booster required."
                                        Else
                                            reasonFailed = "Time since last dose is not adequate; booster required."
                                        End If
                                        retval = -12
                                    End If
                                End If
                            End If
                        Else
                            retval = -12 'fail
                            If dueDate < tmpdate Then dueDate = tmpdate
                            reasonFailed = "Booster dose has no previous treatment, but needs one."
                        End If
                    Case 7
                        have_last_dose = True
                        'Check for within X months/years of date given
                        'If it's outside the X-time-period, then there is a problem
                        If test_boosters Then
                            ' The period counts from the booster or the latest primary dose,
                            ' whichever is later; an AssessDate inside it passes with 0, and one
                            ' beyond it gives -13.
                            tmpdate = booster_col(i)
                            If tmpdate < prmry_dates(prmry_dates.Count - 1) Then tmpdate = prmry_dates(prmry_dates.Count - 1)
                            If Dose_within_yr > 0 Then tmpdate = tmpdate.AddYears(Dose_within_yr)
                            If Dose_within_mo > 0 Then tmpdate = tmpdate.AddMonths(Dose_within_mo)
                            If Dose_within_day > 0 Then tmpdate = tmpdate.AddDays(Dose_within_day)
                            If AssessDate < tmpdate Then
                                retval = 0
                            Else
                                retval = -13
                                If dueDate < tmpdate Then dueDate = tmpdate
                                reasonFailed = "Booster dose is not valid because it was not received within the allotted time."
                            End If
                        ElseIf dueDate < System.DateTime.Today Then
                            dueDate = System.DateTime.Today
                        End If
                    Case 8
                        have_last_dose = True
                        If prmry_dates.Count < 2 Then
                            retval = -12 'fail
                            If dueDate < tmpdate Then dueDate = tmpdate
                            reasonFailed = "Dose " & (i + 1).ToString & " has no treatment two doses previous, but needs one."
                        Else
                            ' The reference is the second-to-last primary dose.
                            tmpdate = prmry_dates(prmry_dates.Count - 2)
                        End If
                        If Me.Between2_dose_yr > 0 Then
                            tmpdate = tmpdate.AddYears(Me.Between2_dose_yr)
                        End If
                        If Me.Between2_dose_mo > 0 Then
                            tmpdate = tmpdate.AddMonths(Me.Between2_dose_mo)
                        End If
                        If Me.Between2_dose_day <> 0 Then
                            tmpdate = tmpdate.AddDays(Me.Between2_dose_day)
                        End If
                        If Not test_boosters Then
                            If AssessDate < tmpdate Then
                                'passing requirement, but not ready for next
                                If retval >= 0 Then
                                    retval = 1
                                Else
                                    retval = 0
                                End If
                            ElseIf Not Me.Between2_dose_Recommended Then
                                retval = -12 'fail
                                If dueDate < tmpdate Then dueDate = tmpdate
                                reasonFailed = "Booster is not valid because time since second dose previous is not adequate."
                            End If
                        Else
                            ' With a booster present, it is enough for either the booster or
                            ' AssessDate to be past the interval end, whereas case 4 requires
                            ' both.
                            If booster_col(i) > tmpdate OrElse AssessDate > tmpdate Then
                                'passing requirement and ready for next
                                If retval >= 0 Then retval = 1
                            ElseIf Not Me.Between2_dose_Recommended Then
                                retval = -12 'fail
                                If dueDate < tmpdate Then dueDate = tmpdate
                                reasonFailed = "Booster is not valid because time since second dose previous is not adequate."
                            End If
                        End If
                End Select
                join_pos = Me.Flags.IndexOf("X"c, pos)
                pos = join_pos + 1
            Loop Until join_pos <= -1
            Call SafeNativeMethods.Do_Events()

            ' A -99 still in place means no case changed the result, which counts as a pass with
            ' 0. Any pass clears the reason and the due date and stops the loop; a failure goes on
            ' to the next booster.
            If retval >= 0 OrElse retval = -99 Then
                'done, no need for more doses
                If Not have_last_dose AndAlso Not test_boosters Then
                    retval = -8 'no doses need
                    Exit For
                ElseIf retval = -99 Then
                    retval = 0
                End If
                reasonFailed = ""
                dueDate = New Date(1900, 1, 1)
                Exit For
            End If
        Next
        ' Removes the placeholder, so the caller's collection is empty again.
        If Not test_boosters Then booster_col.Clear()
    End Sub

    ''' <summary>
    ''' Builds a new ImmReq through the property setters, so every value goes through the same
    ''' normalisation as any assignment: Imm_Type outside 0–3 becomes 0 and Gender is cut to F, M or
    ''' blank. The copy shares its strings, which is harmless because .NET strings are immutable.
    ''' </summary>
    Public Function Copy() As ImmReq
        Dim lcl As New ImmReq
        lcl.Condition_No = Condition_No
        lcl.Imm_Type = Imm_Type
        lcl.Born_from = Born_from
        lcl.Born_to = Born_to
        lcl.Grade_from = Grade_from
        lcl.Grade_to = Grade_to
        lcl.Gender = Gender

        lcl.Age_from_yr = Age_from_yr
        lcl.Age_from_mo = Age_from_mo
        lcl.Age_from_day = Age_from_day
        lcl.Age_to_yr = Age_to_yr
        lcl.Age_to_mo = Age_to_mo
        lcl.Age_to_day = Age_to_day
        lcl.Dose_from_yr = Dose_from_yr
        lcl.Dose_from_mo = Dose_from_mo
        lcl.Dose_from_day = Dose_from_day
        lcl.Dose_to_yr = Dose_to_yr
        lcl.Dose_to_mo = Dose_to_mo
        lcl.Dose_to_day = Dose_to_day
        lcl.After_dose_yr = After_dose_yr
        lcl.After_dose_mo = After_dose_mo
        lcl.After_dose_day = After_dose_day
        lcl.After_Dose_Recommended = After_Dose_Recommended

        lcl.Between2_dose_yr = Between2_dose_yr
        lcl.Between2_dose_mo = Between2_dose_mo
        lcl.Between2_dose_day = Between2_dose_day
        lcl.Between2_dose_Recommended = Between2_dose_Recommended
        lcl.Dose_Back_1 = Dose_Back_1
        lcl.Dose_Back_2 = Dose_Back_2
        lcl.Dose_within_yr = Dose_within_yr
        lcl.Dose_within_mo = Dose_within_mo
        lcl.Dose_within_day = Dose_within_day
        lcl.Accept_before_date = Accept_before_date
        lcl.Invalid_to = Invalid_to
        lcl.Effective_date = Effective_date
        lcl.Ineffective_date = Ineffective_date
        lcl.RequiresPathItem = RequiresPathItem
        lcl.Flags = Flags
        Return lcl
    End Function
    ''' <summary>
    ''' Builds the age phrase used in reason messages from years, months and a signed day offset.
    ''' Examples: (1, 6, 0) gives "at age 1yr., 6mos."; (0, 2, 0) gives "at age 2mos."; (0, 0, -14)
    ''' gives "on birth date (less 14 days)"; (0, 0, 5) gives only " (plus 5 days)", with a leading
    ''' space. Years alone use SharedFns.numberth in lower case, followed by " birthday".
    ''' </summary>
    Public Function get_Age_Descrip(ByVal yr As Integer, ByVal mo As Integer, ByVal da As Integer) As String
        'describes age requirements from -to
        Dim tmpstr = ""
        If yr > 0 AndAlso mo <> 0 Then
            tmpstr = "at age " & yr.ToString & "yr" & CStr(IIf(yr > 1, "s.", ".")) & ", "
            tmpstr = tmpstr & mo.ToString & "mo" & CStr(IIf(mo > 1, "s.", "."))
        ElseIf yr > 0 Then
            tmpstr = SharedFns.numberth(yr).ToLower & " birthday"
        ElseIf mo > 0 Then
            tmpstr = "at age " & mo.ToString & "mo" & CStr(IIf(mo > 1, "s.", "."))
        ElseIf da < 0 Then
            tmpstr = "on birth date"
        End If
        ' The singular "day" is used only when the absolute offset is 1.
        If da <> 0 Then
            If da < 0 Then
                tmpstr = tmpstr & " (less " & Math.Abs(da).ToString & " day" & CStr(IIf(Math.Abs(da) > 1, "s)", ")"))
            Else
                tmpstr = tmpstr & " (plus " & (da).ToString & " day" & CStr(IIf(Math.Abs(da) > 1, "s)", ")"))
            End If
        End If
        Return tmpstr
    End Function

    ''' <summary>
    ''' Runs the tests that do not depend on one particular dose, in a fixed order that decides
    ''' which failure is reported: grade bounds, age bounds, birth range, effective window, gender,
    ''' and finally whether any dose falls in the age-at-dose window. datReqd gets a date derived
    ''' from SharedFns.Get_RecentStartDate for the grade bound, then the date the minimum age is
    ''' reached, the later one overwriting the earlier, and it keeps that value even when a later
    ''' check fails.
    ''' </summary>
    Public Function Meets_GAG_reqs(ByVal dates_col As ObjectModel.Collection(Of DateTime),
        ByVal gndr As String, ByVal dob As DateTime, ByVal grd As Short, ByVal AssessDate As DateTime, ByRef reasonFailed As String, ByRef datReqd As DateTime) As Integer
        'test for requirement:
        'Retval =0: meets requirement
        'Retval=-1: not in age range
        'Retval=-2: not in grade range
        'Retval=-3: not in birthdate range
        'Retval=-4: not in gender
        'retval=-13: requirement not effective, or no dose within the required age range
        reasonFailed = ""
        datReqd = New Date(1900, 1, 1)
        ' Under Option Compare Text these = comparisons ignore case, so "x" also switches a test
        ' on here, while the Flags.IndexOf scans in the other methods match only an upper-case
        ' "X". Grade 13 on the requirement, or -9 for the student, skips the grade test.
        If "X" = Me.Flags.Substring(5, 1) AndAlso Me.Grade_from <> 13 AndAlso grd <> -9 Then
            If Me.Grade_from > grd Then
                reasonFailed = "Not in grade range"
                Return -2
            Else
                ' Grade_from is at most grd here, so the shift is zero or negative. Example:
                ' Grade_from 7 and grade 9 move the date from Get_RecentStartDate two years back.
                datReqd = SharedFns.Get_RecentStartDate(AssessDate).AddYears(Me.Grade_from - grd)
            End If
        End If
        If "X" = Me.Flags.Substring(6, 1) AndAlso Me.Grade_to <> 13 AndAlso grd <> -9 Then
            If Me.Grade_to < grd Then
                reasonFailed = "Not in grade range"
                Return -2
            End If
        End If
        Dim tmpdate As Date, pos As Integer
        ' The age limits are worked backwards from AssessDate. Example: a minimum age of 5 years
        ' assessed on 1 Sep 2024 gives 1 Sep 2019, so a student born 2 Sep 2019 fails with -1. An
        ' all-zero age leaves tmpdate equal to AssessDate, and the test is skipped.
        If "X" = Me.Flags.Substring(0, 1) Then
            tmpdate = AssessDate
            If Me.Age_from_yr > 0 Then
                tmpdate = tmpdate.AddYears(-Me.Age_from_yr)
            End If
            If Me.Age_from_mo > 0 Then
                tmpdate = tmpdate.AddMonths(-Me.Age_from_mo)
            End If
            If Me.Age_from_day <> 0 Then
                tmpdate = tmpdate.AddDays(-Me.Age_from_day)
            End If
            If tmpdate <> AssessDate Then
                'not on assess date
                If dob > tmpdate Then
                    'Student is less than minimum age
                    reasonFailed = "Not in age range"
                    Return -1
                Else
                    ' For a student who passes, datReqd becomes the date the minimum age is
                    ' reached, replacing any grade date.
                    datReqd = dob.AddYears(Me.Age_from_yr).AddMonths(Me.Age_from_mo).AddDays(Me.Age_from_day)
                End If
            End If
        End If
        If "X" = Me.Flags.Substring(1, 1) Then
            tmpdate = AssessDate
            If Me.Age_to_yr > 0 Then
                tmpdate = tmpdate.AddYears(-Me.Age_to_yr)
            End If
            If Me.Age_to_mo > 0 Then
                tmpdate = tmpdate.AddMonths(-Me.Age_to_mo)
            End If
            If Me.Age_to_day <> 0 Then
                tmpdate = tmpdate.AddDays(-Me.Age_to_day)
            End If
            If tmpdate <> AssessDate Then
                If dob < tmpdate Then
                    'Student is greater than maximum age
                    reasonFailed = "Not in age range"
                    Return -1
                End If
            End If
        End If
        ' This ElseIf chain returns at the first failure, so a birth-date failure hides an
        ' effective-date or gender failure.
        If Me.Born_from > #1/3/1900# AndAlso Me.Born_from > dob Then
            reasonFailed = "Born before " & Me.Born_from.ToString("M/dd/yy")
            Return -3
        ElseIf Me.Born_to > #1/3/1900# AndAlso Me.Born_to < dob Then
            reasonFailed = "Born after " & Me.Born_to.ToString("M/dd/yy")
            Return -3
        ElseIf Me.Effective_date > #1/3/1900# AndAlso Me.Effective_date > AssessDate Then
            reasonFailed = "Requirement not yet effective (" & Me.Effective_date.ToString("M/dd/yy") & ")"
            Return -13
        ElseIf Me.Ineffective_date > #1/3/1900# AndAlso Me.Ineffective_date < AssessDate Then
            reasonFailed = "Requirement no longer effective (" & Me.Ineffective_date.ToString("M/dd/yy") & ")"
            Return -13
        ElseIf Me.Gender.Trim.Length > 0 AndAlso gndr.Trim.Length > 0 AndAlso gndr <> Me.Gender Then
            reasonFailed = "Not required (gender)"
            Return -4
        End If

        Dim tmpMindate As Date, MinLen As String
        ' The earliest allowed dose date for position 2 is built the same way as in CheckReq. It
        ' is reset to 1/1/1900 when no minimum age is set, and pos carries the day offset into the
        ' description.
        If "X" = Me.Flags.Substring(2, 1) Then
            tmpMindate = dob
            If Me.Dose_from_yr > 0 Then
                tmpMindate = tmpMindate.AddYears(Me.Dose_from_yr)
            End If
            If Me.Dose_from_mo > 0 Then
                tmpMindate = tmpMindate.AddMonths(Me.Dose_from_mo)
            End If
            If Me.Dose_Back_1 AndAlso tmpMindate <> dob Then
                pos = 1 - dob.Day
                tmpMindate = tmpMindate.AddDays(pos)
            ElseIf Me.Dose_Back_2 AndAlso tmpMindate <> dob Then
                tmpMindate = tmpMindate.AddMonths(-1)
                tmpMindate = tmpMindate.AddDays(1 - dob.Day)
                pos = 1 - dob.Day - 30
            ElseIf Me.Dose_from_day <> 0 Then
                tmpMindate = tmpMindate.AddDays(Me.Dose_from_day)
                pos = Me.Dose_from_day
            Else
                pos = 0
            End If
            If tmpMindate = dob Then
                tmpMindate = New Date(1900, 1, 1)
            End If
            MinLen = Me.get_Age_Descrip(Me.Dose_from_yr, Me.Dose_from_mo, pos)
        Else
            tmpMindate = New Date(1900, 1, 1)
            MinLen = ""
        End If

        Dim tmpMaxdate As Date, MaxLen As String
        If "X" = Me.Flags.Substring(3, 1) Then
            ' A latest dose date is built only when some Dose_to part is positive.
            If Me.Dose_to_yr > 0 OrElse Me.Dose_to_mo > 0 OrElse Me.Dose_to_day > 0 Then
                tmpMaxdate = dob
                If Me.Dose_to_yr > 0 Then
                    tmpMaxdate = tmpMaxdate.AddYears(Me.Dose_to_yr)
                End If
                If Me.Dose_to_mo > 0 Then
                    tmpMaxdate = tmpMaxdate.AddMonths(Me.Dose_to_mo)
                End If
                If Me.Dose_Back_1 AndAlso tmpMaxdate <> dob Then
                    pos = 1 - dob.Day
                    tmpMaxdate = tmpMaxdate.AddDays(pos)
                ElseIf Me.Dose_Back_2 AndAlso tmpMaxdate <> dob Then
                    tmpMaxdate = tmpMaxdate.AddMonths(-1)
                    tmpMaxdate = tmpMaxdate.AddDays(1 - dob.Day)
                    pos = 1 - dob.Day - 30
                ElseIf Me.Dose_to_day <> 0 Then
                    tmpMaxdate = tmpMaxdate.AddDays(Me.Dose_to_day)
                    pos = Me.Dose_to_day
                Else
                    pos = 0
                End If
                If tmpMaxdate = dob Then
                    tmpMaxdate = New Date(1900, 1, 1)
                End If
                MaxLen = Me.get_Age_Descrip(Me.Dose_to_yr, Me.Dose_to_mo, pos)
            Else
                tmpMaxdate = New Date(1900, 1, 1)
                MaxLen = ""
            End If
        Else
            tmpMaxdate = New Date(1900, 1, 1)
            MaxLen = ""
        End If
        ' With either bound set, at least one dose must fall inside it, ends included. When none
        ' fits, reasonFailed keeps the message for the last dose checked; with no doses at all the
        ' result is -13 with an empty reason. Example: a window of 1 Jan–31 Dec 2020 with doses in
        ' Jun 2019 and Mar 2020: the second dose fits, so the reason is cleared and the check
        ' passes.
        If tmpMindate <> #1/1/1900# OrElse tmpMaxdate <> #1/1/1900# Then
            'There is an "after" or "before" date-at least one dose must be within it.
            Dim tflag As Boolean = False
            For pos = 0 To dates_col.Count - 1
                If tmpMindate <> #1/1/1900# AndAlso tmpMaxdate <> #1/1/1900# Then
                    If tmpMindate <= dates_col(pos) AndAlso tmpMaxdate >= dates_col(pos) Then
                        tflag = True
                        Exit For
                    Else
                        reasonFailed = "Dose " & (pos + 1).ToString & " must be between " & MinLen & " and " & MaxLen & "."
                    End If
                ElseIf tmpMindate <> #1/1/1900# Then
                    If tmpMindate <= dates_col(pos) Then
                        tflag = True
                        Exit For
                    Else
                        reasonFailed = "Dose " & (pos + 1).ToString & " must be after " & MinLen & "."
                    End If
                ElseIf tmpMaxdate <> #1/1/1900# Then
                    If dates_col(pos) <= tmpMaxdate Then
                        tflag = True
                        Exit For
                    Else
                        reasonFailed = "Dose " & (pos + 1).ToString & " must be before " & MaxLen & "."
                    End If
                End If
            Next
            If tflag = True Then
                'reset reason failed, since got one
                reasonFailed = ""
            Else
                'dates are present, but none meet the requirements
                Return -13
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Overwrites one character of Flags with Value. A position of zero or less hits the first
    ''' character, and one at or beyond the last index hits the last. Example: on "XXXXXXXXX", posn
    ''' 3 with "-" gives "XXX-XXXXX", and posn 8 or 20 changes only the ninth character. A Value
    ''' longer than one character lengthens the string and shifts the later positions; on an empty
    ''' Flags, Substring throws.
    ''' </summary>
    Public Sub SetFlagPosn(ByVal posn As Integer, ByVal Value As String)
        'Can replace last char in Flags string, or anywhere within
        If posn <= 0 Then
            Flags = Value & Flags.Substring(1)
        ElseIf posn < Flags.Length - 1 Then
            Flags = Flags.Substring(0, posn) & Value & Flags.Substring(posn + 1)
        Else
            Flags = Flags.Substring(0, Flags.Length - 1) & Value
        End If
    End Sub
    Public Property Condition_No As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclCondition_No = 0
            Else
                lclCondition_No = value
            End If
        End Set
        Get
            Return lclCondition_No
        End Get
    End Property
    ''' <summary>
    ''' Only 0 to 3 are kept and anything else becomes 0. CheckReq passes type 0 at once with code
    ''' 6, treats type 3 as a booster, and turns a final 0 into 1 for types 2 and 3.
    ''' </summary>
    Public Property Imm_Type As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclImm_Type = 0
            ElseIf value >= 0 AndAlso value <= 3 Then
                lclImm_Type = value
            Else
                lclImm_Type = 0
            End If
        End Set
        Get
            Return lclImm_Type
        End Get
    End Property
    ''' <summary>
    ''' Read by Meets_GAG_reqs: a student born before this date fails with -3, and dates up to
    ''' 1/3/1900 turn the check off.
    ''' </summary>
    Public Property Born_from As DateTime
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                lclBorn_from = New DateTime(1900, 1, 1)
            Else
                lclBorn_from = value
            End If
        End Set
        Get
            Return lclBorn_from
        End Get
    End Property
    ''' <summary>
    ''' A student born after this date fails with -3 in Meets_GAG_reqs.
    ''' </summary>
    Public Property Born_to As DateTime
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                lclBorn_to = New DateTime(1900, 1, 1)
            Else
                lclBorn_to = value
            End If
        End Set
        Get
            Return lclBorn_to
        End Get
    End Property
    ''' <summary>
    ''' 13 means no lower grade bound in Meets_GAG_reqs; CheckReq also compares this value with the
    ''' student's grade to choose between -2 and -8 when there are no doses.
    ''' </summary>
    Public Property Grade_from As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclGrade_from = 13
            Else
                lclGrade_from = value
            End If
        End Set
        Get
            Return lclGrade_from
        End Get
    End Property
    ''' <summary>
    ''' 13 means no upper grade bound.
    ''' </summary>
    Public Property Grade_to As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclGrade_to = 13
            Else
                lclGrade_to = value
            End If
        End Set
        Get
            Return lclGrade_to
        End Get
    End Property
    ''' <summary>
    ''' Keeps only the first character, in upper case, when it is F or M in either case; anything
    ''' else, including an empty string, is stored as blank, which Meets_GAG_reqs reads as applying
    ''' to both.
    ''' </summary>
    Public Property Gender As String
        Set(ByVal value As String)
            If IsDBNull(value) OrElse value.Length = 0 Then
                lclGender = ""
            ElseIf "FfMm".Contains(value.Substring(0, 1)) Then
                lclGender = value.Substring(0, 1).ToUpper
            Else
                lclGender = ""
            End If
        End Set
        Get
            Return lclGender
        End Get
    End Property

    Public Property Age_from_yr As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAge_from_yr = 0
            Else
                lclAge_from_yr = value
            End If
        End Set
        Get
            Return lclAge_from_yr
        End Get
    End Property
    Public Property Age_from_mo As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAge_from_mo = 0
            Else
                lclAge_from_mo = value
            End If
        End Set
        Get
            Return lclAge_from_mo
        End Get
    End Property
    Public Property Age_from_day As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAge_from_day = 0
            Else
                lclAge_from_day = value
            End If
        End Set
        Get
            Return lclAge_from_day
        End Get
    End Property
    Public Property Age_to_yr As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAge_to_yr = 0
            Else
                lclAge_to_yr = value
            End If
        End Set
        Get
            Return lclAge_to_yr
        End Get
    End Property
    Public Property Age_to_mo As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAge_to_mo = 0
            Else
                lclAge_to_mo = value
            End If
        End Set
        Get
            Return lclAge_to_mo
        End Get
    End Property
    Public Property Age_to_day As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAge_to_day = 0
            Else
                lclAge_to_day = value
            End If
        End Set
        Get
            Return lclAge_to_day
        End Get
    End Property
    Public Property Dose_from_yr As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_from_yr = 0
            Else
                lclDose_from_yr = value
            End If
        End Set
        Get
            Return lclDose_from_yr
        End Get
    End Property
    Public Property Dose_from_mo As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_from_mo = 0
            Else
                lclDose_from_mo = value
            End If
        End Set
        Get
            Return lclDose_from_mo
        End Get
    End Property
    Public Property Dose_from_day As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_from_day = 0
            Else
                lclDose_from_day = value
            End If
        End Set
        Get
            Return lclDose_from_day
        End Get
    End Property
    Public Property Dose_to_yr As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_to_yr = 0
            Else
                lclDose_to_yr = value
            End If
        End Set
        Get
            Return lclDose_to_yr
        End Get
    End Property
    Public Property Dose_to_mo As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_to_mo = 0
            Else
                lclDose_to_mo = value
            End If
        End Set
        Get
            Return lclDose_to_mo
        End Get
    End Property
    ''' <summary>
    ''' Meets_GAG_reqs builds a latest dose date only if some Dose_to part is positive, while
    ''' CheckReq applies any non-zero day value, negatives included.
    ''' </summary>
    Public Property Dose_to_day As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_to_day = 0
            Else
                lclDose_to_day = value
            End If
        End Set
        Get
            Return lclDose_to_day
        End Get
    End Property
    Public Property Dose_Back_1 As Boolean
        Set(ByVal value As Boolean)
            If IsDBNull(value) Then
                lclDose_Back_1 = False
            Else
                lclDose_Back_1 = value
            End If
        End Set
        Get
            Return lclDose_Back_1
        End Get
    End Property
    Public Property Dose_Back_2 As Boolean
        Set(ByVal value As Boolean)
            If IsDBNull(value) Then
                lclDose_Back_2 = False
            Else
                lclDose_Back_2 = value
            End If
        End Set
        Get
            Return lclDose_Back_2
        End Get
    End Property
    Public Property After_dose_yr As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAfter_dose_yr = 0
            Else
                lclAfter_dose_yr = value
            End If
        End Set
        Get
            Return lclAfter_dose_yr
        End Get
    End Property

    Public Property After_dose_mo As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAfter_dose_mo = 0
            Else
                lclAfter_dose_mo = value
            End If
        End Set
        Get
            Return lclAfter_dose_mo
        End Get
    End Property

    ''' <summary>
    ''' Unlike the year and month parts, a negative day value is applied and shortens the interval.
    ''' </summary>
    Public Property After_dose_day As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclAfter_dose_day = 0
            Else
                lclAfter_dose_day = value
            End If
        End Set
        Get
            Return lclAfter_dose_day
        End Get
    End Property
    Public Property After_Dose_Recommended As Boolean
        Set(ByVal value As Boolean)
            If IsDBNull(value) Then
                lclAfter_dose_Recommended = False
            Else
                lclAfter_dose_Recommended = value
            End If
        End Set
        Get
            Return lclAfter_dose_Recommended
        End Get
    End Property

    Public Property Between2_dose_yr As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclBetween2_dose_yr = 0
            Else
                lclBetween2_dose_yr = value
            End If
        End Set
        Get
            Return lclBetween2_dose_yr
        End Get
    End Property
    Public Property Between2_dose_mo As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclBetween2_dose_mo = 0
            Else
                lclBetween2_dose_mo = value
            End If
        End Set
        Get
            Return lclBetween2_dose_mo
        End Get
    End Property
    Public Property Between2_dose_day As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclBetween2_dose_day = 0
            Else
                lclBetween2_dose_day = value
            End If
        End Set
        Get
            Return lclBetween2_dose_day
        End Get
    End Property
    Public Property Between2_dose_Recommended As Boolean
        Set(ByVal value As Boolean)
            If IsDBNull(value) Then
                lclBetween2_dose_Recommended = False
            Else
                lclBetween2_dose_Recommended = value
            End If
        End Set
        Get
            Return lclBetween2_dose_Recommended
        End Get
    End Property
    Public Property Accept_before_date As DateTime
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                lclAccept_before_date = New DateTime(1900, 1, 1)
            Else
                lclAccept_before_date = value
            End If
        End Set
        Get
            Return lclAccept_before_date
        End Get
    End Property
    ''' <summary>
    ''' Only positive parts of the Dose_within period are ever added; a zero or negative value
    ''' leaves that part out.
    ''' </summary>
    Public Property Dose_within_yr As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_within_yr = 0
            Else
                lclDose_within_yr = value
            End If
        End Set
        Get
            Return lclDose_within_yr
        End Get
    End Property
    Public Property Dose_within_mo As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_within_mo = 0
            Else
                lclDose_within_mo = value
            End If
        End Set
        Get
            Return lclDose_within_mo
        End Get
    End Property
    Public Property Dose_within_day As Short
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDose_within_day = 0
            Else
                lclDose_within_day = value
            End If
        End Set
        Get
            Return lclDose_within_day
        End Get
    End Property
    Public Property Invalid_to As DateTime
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                lclInvalid_to = New DateTime(1900, 1, 1)
            Else
                lclInvalid_to = value
            End If
        End Set
        Get
            Return lclInvalid_to
        End Get
    End Property

    Public Property Effective_date As DateTime
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                lclEffective_date = New DateTime(1900, 1, 1)
            Else
                lclEffective_date = value
            End If
        End Set
        Get
            Return lclEffective_date
        End Get
    End Property
    Public Property Ineffective_date As DateTime
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                lclIneffective_date = New DateTime(1900, 1, 1)
            Else
                lclIneffective_date = value
            End If
        End Set
        Get
            Return lclIneffective_date
        End Get
    End Property

    Public Property RequiresPathItem As String
        Set(ByVal value As String)
            If IsDBNull(value) OrElse value.Length = 0 Then
                lclRequiresPathItem = ""
            Else
                lclRequiresPathItem = value
            End If
        End Set
        Get
            Return lclRequiresPathItem
        End Get
    End Property
    ''' <summary>
    ''' The string is stored exactly as given; SetFlagPosn changes single positions afterwards.
    ''' </summary>
    Public Property Flags As String
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclFlags = "XXXXXXXXX"
            Else
                lclFlags = value
            End If
        End Set
        Get
            Return lclFlags
        End Get
    End Property
End Class
