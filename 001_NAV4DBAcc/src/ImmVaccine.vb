Option Compare Text
<Runtime.InteropServices.ComVisible(False)>
Public Class ImmVaccine
    ''' <summary>
    ''' A student's standing for one vaccine as the state reports grade it (Oregon rules), by the
    ''' numbers the reports count and print them under (State_ImmReqs.OR_Category_Primary): 1 a
    ''' temporary medical exemption, 3 and 4 insufficient and incomplete, 5 and 6 up to date and
    ''' complete, 7 no record, 8 not required, 9 a permanent medical exemption.
    ''' </summary>
    Public Enum Category As Short
        Not_Calculated = 0
        Temp_Ex = 1
        Non_Med = 2
        Insufficient = 3
        Incomplete = 4
        Up_To_Date = 5
        Complete = 6
        No_Record = 7
        Not_Reqd = 8
        Perm_Med = 9
    End Enum
    Public Doses As New List(Of ImmDose)
    Private lclImmuniz_Code As Short = 0      'Vaccine combo of ccccssss - Series identification
    Private lclSubstitute_Code As String = "" 'Must match 'Vaccine' - Could be used as single
    ''' <summary>
    ''' 12/31/1899 means no due date, and Check_ImmSeries resets DueDate to it before each
    ''' evaluation.
    ''' </summary>
    Private lclDueDate As Date = #12/31/1899# 'Return Due Date if applicable
    Private lclReason As String = ""          'Narrative explaining how we did what we did
    Private lclIs_Booster As Boolean = False  'Used to indicate if the dose return is a booster
    Private lclAll_Dates As New ObjectModel.Collection(Of Date)
    Private lclIs_Required As Boolean = True
    ''' <summary>
    ''' Space-separated vaccine codes, tried only when this series ends with a negative result.
    ''' </summary>
    Private lclAltSeries As String = ""
    ''' <summary>
    ''' A default instance keeps Parent set before any assignment, because alternate series are
    ''' looked up through Parent.Get_Reqs.
    ''' </summary>
    Private lclParent As New ImmRex
    Public ReadOnly Property All_Dates() As ObjectModel.Collection(Of Date)
        Get
            All_Dates = lclAll_Dates
        End Get
    End Property
    Public Property AltSeries() As String
        Get
            Return lclAltSeries
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAltSeries = ""
            Else
                lclAltSeries = value
            End If
        End Set
    End Property
    Public Property DueDate As Date
        Get
            Return lclDueDate
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclDueDate = #12/31/1899#
            Else
                lclDueDate = value
            End If
        End Set
    End Property
    Public Property Immuniz_Code() As Short
        Get
            Return lclImmuniz_Code
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclImmuniz_Code = 0
            Else
                lclImmuniz_Code = value
            End If
        End Set
    End Property
    Public Property Is_Booster() As Boolean
        Get
            Return lclIs_Booster
        End Get
        Set(ByVal value As Boolean)
            lclIs_Booster = value
        End Set
    End Property
    Public Property Is_Required As Boolean
        Get
            Return lclIs_Required
        End Get
        Set(ByVal value As Boolean)
            lclIs_Required = value
        End Set
    End Property
    Public Property Parent As ImmRex
        Get
            Return lclParent
        End Get
        Set(value As ImmRex)
            If IsDBNull(value) Then
                lclParent = New ImmRex
            Else
                lclParent = value
            End If
        End Set
    End Property
    Public Property Reason() As String
        Get
            Return lclReason
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclReason = ""
            Else
                lclReason = value
            End If
        End Set
    End Property
    Public Property Substitute_Code() As String
        Get
            Return lclSubstitute_Code
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclSubstitute_Code = ""
            Else
                lclSubstitute_Code = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Immuniz_Code first, then each space-separated number in Substitute_Code. For
    ''' example, code 1005 with "1024 1030" gives 1005, 1024, 1030.
    ''' </summary>
    Public Function All_ImmCodes() As ObjectModel.Collection(Of Short)
        Dim tmpStr As String
        Dim loc As Integer
        All_ImmCodes = Nothing
        Try
            All_ImmCodes = New ObjectModel.Collection(Of Short)
            All_ImmCodes.Add(Immuniz_Code)
            tmpStr = Substitute_Code.Trim
            If tmpStr.Length > 0 Then
                ' The trailing space ensures IndexOf finds an end for the last token, and
                ' TrimStart skips runs of spaces.
                tmpStr &= " "
                Do
                    loc = tmpStr.IndexOf(" ", 0, StringComparison.InvariantCultureIgnoreCase)
                    All_ImmCodes.Add(CShort(tmpStr.Substring(0, loc)))
                    tmpStr = tmpStr.Substring(loc).TrimStart
                Loop While tmpStr.Length > 0
            End If
        Catch ex As Exception
            ' A non-numeric token, or one outside the Short range, throws here. The codes added
            ' before it are still returned.
            StartDB.Put2LogFile("ImmVaccine.All_ImmCodes: Error - " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Returns HPV advice for code 1020. It returns "" when nothing is advised: the student is too
    ''' old to start, is exempt, or ImmCod is any other code.
    ''' </summary>
    Public Function Determine_HPV_Series(ByRef all_imms As Immunizations, ImmCod As Integer, gndr As String, dob As Date) As String
        Dim tot_shots As Integer = 0
        Dim loc As Integer
        Dim ref_date As Date
        Dim sub_set As Immunizations
        Determine_HPV_Series = ""  'Assume we don't need to do anything at this time

        If ImmCod = 1020 Then
            'If we don't have any HPV shots, see if we are too, old to start
            sub_set = all_imms.Get_SubRecs(1020)
            If sub_set.Count = 0 Then
                'We have never given HPV immunization
                If gndr = "M" AndAlso dob.AddYears(22) < Date.Today Then Exit Function
                If gndr = "F" AndAlso dob.AddYears(27) < Date.Today Then Exit Function
                Determine_HPV_Series = "0 shots; Start series"
            Else
                ' Only the first record's exemption is examined, and it is checked before shots
                ' given under age 9 are dropped.
                If sub_set(0).Exemption.Trim.Length > 0 Then Exit Function
                'Student can not have an HPV shot before 9 years of age
                ref_date = dob.AddYears(9)
                ' The loop runs in reverse so that RemoveAt does not shift records still to be
                ' visited. Shots before the 9th birthday do not count toward the series.
                For loc = sub_set.Count - 1 To 0 Step -1
                    If sub_set(loc).Immunized_On < ref_date Then sub_set.RemoveAt(loc)
                Next
                If sub_set.Count = 0 Then
                    Determine_HPV_Series = "0 shots; Start series"
                Else
                    ' Age is judged at the first counted shot. A first shot the day before the
                    ' 15th birthday keeps the 2-dose schedule even when later shots come after
                    ' that birthday.
                    Dim under15 As Boolean = (sub_set(0).Immunized_On < dob.AddYears(15))  'Used as shortcut
                    If sub_set.Count = 1 Then
                        If under15 Then
                            Determine_HPV_Series = "2-dose"
                        Else
                            Determine_HPV_Series = "3-dose"
                        End If
                        Determine_HPV_Series &= "; Second recommended"
                    ElseIf under15 Then
                        'OK, Combo-Shot or just 2-doses for younger kids but need 6 months between
                        If sub_set.Count = 2 Then
                            ' Two doses complete the series when they are at least 5 months apart.
                            ' A first dose on the 10th of one month and a second dose on the 10th
                            ' five months later count as complete.
                            If sub_set(0).Immunized_On.AddMonths(5) <= sub_set(1).Immunized_On Then
                                Determine_HPV_Series = "2-dose; completed"
                            Else
                                Determine_HPV_Series = "2-dose; Third recommended"
                            End If
                        Else
                            ' With three or more doses, only the first and the last are compared.
                            If sub_set(0).Immunized_On.AddMonths(5) <= sub_set(sub_set.Count - 1).Immunized_On Then
                                Determine_HPV_Series = "2-dose; completed"
                            Else
                                Determine_HPV_Series = "2-dose; Fourth recommended"
                            End If
                        End If
                    Else
                        'OK, Combo-Shot or 3-doses
                        If sub_set.Count = 2 Then
                            Determine_HPV_Series = "3-dose; Third recommended"
                        Else
                            ' Only the first three doses are tested. Dose 1 to 2 needs at least 28
                            ' days, dose 2 to 3 needs 84 days, and dose 1 to 3 needs 5 months.
                            ' Failing any one of these gives "Fourth recommended", even with more
                            ' doses on file.
                            If sub_set(0).Immunized_On.AddDays(28) <= sub_set(1).Immunized_On Then
                                If sub_set(1).Immunized_On.AddDays(84) <= sub_set(2).Immunized_On Then
                                    If sub_set(0).Immunized_On.AddMonths(5) <= sub_set(2).Immunized_On Then
                                        Determine_HPV_Series = "3-dose; completed"
                                        Exit Function
                                    End If
                                End If
                            End If
                            Determine_HPV_Series = "3-dose; Fourth recommended"
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Results are 9 for immunized, exempt or not required, and 0 for up to date. 1 means a
    ''' deferral date is still in the future, and 99 means not immunized. -2 means no birth date, -3
    ''' means earlier doses from the parent vaccine are missing, and -10 or less means deferred. An
    ''' exemption returns its type from ImmRex.Get_ExemptType, and an alternate series may return 0
    ''' to 8.
    ''' </summary>
    Public Function Check_ImmSeries(ByRef all_imms As Immunizations, gndr As String, dob As Date, grd As Short) As Integer
        Dim tmpDat As Date = #12/31/1899#
        Return Check_ImmSeries(all_imms, gndr, dob, grd, tmpDat, 0, False)
    End Function
    Public Function Check_ImmSeries(ByRef all_imms As Immunizations, gndr As String, dob As Date, grd As Short, ByRef AssessDate As Date) As Integer
        Dim last_used As Integer = 0
        Return Check_ImmSeries(all_imms, gndr, dob, grd, AssessDate, last_used, False)
    End Function
    Public Function Check_ImmSeries(ByRef all_imms As Immunizations, gndr As String, dob As Date, grd As Short, ByRef AssessDate As Date, ByRef last_used As Integer, forceRequired As Boolean) As Integer
        Dim loc As Integer
        Dim nxt As Integer
        Dim running_total As Integer = 99 ' So we can pass back the exact results, negate previously 'shifted' results
        Dim cnt As Integer
        Dim tmp As Integer
        Dim date_set As ObjectModel.Collection(Of Date)
        Dim used_doses As New List(Of String)
        Dim max_doses As Integer
        Dim altColln As ImmVaccine
        Dim used_index As Integer
        Dim tmpStr As String

        ' 12/31/1899 is the "no date" value used throughout, and any date before 1/2/1900 counts
        ' as missing.
        If dob < #1/2/1900# Then
            Reason = "No date-of-birth for this student."
            Return -2
        End If
        ' The new date is written back through ByRef, so a caller passing 12/31/1899 gets today's
        ' date. The first overload passes a local, so that copy is discarded.
        If AssessDate < #1/1/1950# Then AssessDate = Date.Today
        running_total = 99           'Default to students not being immunized unless they have all doses
        ' With no doses, the result is 9 and a "not required" reason, or for code 1020 the HPV
        ' advice when there is any.
        If Doses.Count = 0 Then
            'This should only happen if the part of the series that is required doesn't have doses.
            'Because this isn't a required series for this grade nor "today", just ignore it.
            If Me.Immuniz_Code = 1020 Then
                Reason = Determine_HPV_Series(all_imms, 1020, gndr, dob)
                If Reason.Trim.Length = 0 Then Reason = "This vaccine is not required."
            Else
                Reason = "This vaccine is not required."
            End If
            Running_total = 9         'Have same Code as Exemption for purposes of 'greying'
        Else
            DueDate = #12/31/1899#
            Reason = ""
            max_doses = 18 'OK, removed from the Declarations section
            ' A value of 19 admits own-code records with Treatment_No up to 18. No dob is passed
            ' here, so dates are floored at 1/1/1950 rather than at the birth date.
            date_set = Get_Dates(all_imms, 19, AssessDate)
            last_used = 0
            For loc = 1 To max_doses
                If Doses.Count >= loc Then
                    nxt = loc - 1
                Else
                    ' Once loc passes the last defined dose, each further pass re-checks the final
                    ' dose. A series of 3 doses runs doses 1, 2, 3, 3, 3 and so on, up to 18
                    ' passes, and stops early only on a terminal result.
                    nxt = Doses.Count - 1
                End If
                used_index = 0
                tmp = Doses(nxt).CheckDose(Me, all_imms, date_set, gndr, dob, grd, AssessDate, last_used, used_index, used_doses)
                'Save the reason for the current selected dose
                If Doses.Count > 1 Then
                    ' String.Contains is an ordinal, case-sensitive match even under Option
                    ' Compare Text, so "Dose due" would not be caught here.
                    If Doses(nxt).Reason.Contains("dose due") Then
                        'Try and use information from a previous dose if we didn't actually need this one subsequent one
                        'This would help with a "Rexp-?" vaccine that was up to date because of the supervening one.
                        For cnt = nxt - 1 To 0 Step -1
                            With Doses(cnt)
                                If .Reason.Trim.Length > 0 AndAlso Not .Reason.Contains("OK") AndAlso Not .Reason.Contains("dose due") Then
                                    Me.DueDate = .DueDate
                                    Me.Reason = .Reason
                                    Exit For
                                End If
                            End With
                        Next
                        ' Me.Reason is cleared only before the loop, so this fallback applies only
                        ' while nothing has been stored yet. On later passes, a Reason from an
                        ' earlier pass is kept when no earlier dose qualifies.
                        If Me.Reason.Trim.Length = 0 Then
                            'OK, If we don't find anything better then just use what we had
                            Me.DueDate = Doses(nxt).DueDate
                            Me.Reason = Doses(nxt).Reason
                        End If
                    Else
                        Me.DueDate = Doses(nxt).DueDate
                        Me.Reason = Doses(nxt).Reason
                    End If
                Else
                    Me.DueDate = Doses(nxt).DueDate
                    Me.Reason = Doses(nxt).Reason
                End If
                Select Case tmp
                    Case 4          'OK, Immunized or Exempt now so we are done.
                        'Only Return 9 if ther is nothing else till shot 1, else 0
                        If loc = 1 Then
                            running_total = 9   'Run Total goes to 9 which = Imm or Exempt to caller
                        Else
                            running_total = 0   'Run Total goes to 0 which = Not Imm but up to date
                        End If
                        Exit For         'Indicate to exit the loop
                    Case 3          '3, 4 and 5 indicate we are all done. Pass the total back
                        running_total = 0   'Run Total goes to 0 which = Not Imm but up to date
                        Exit for
                    Case 5          'Substitute which was deemed to satify requirement
                        running_total = 0   'Run Total goes to 0 which = OK
                        Exit For
                    Case 0          'Okay, drop down to the next check for more doses
                        'Do nothing here yet
                        running_total = Tmp  'Run Total goes to target dose if we do next check
                    Case -3, -1     'Record may be deferred, wait for the next run, no need to flag it since we should not need dates
                        ' A deferred result carries last_used inside the code. For example,
                        ' last_used 2 gives -12. Any value of -10 or less means deferred, and the
                        ' caller gets last_used back as -10 minus the result.
                        running_total = -10 - last_used
                        Exit For        'Indicate to exit the loop
                    Case -4          'Previous Doses must come from parent vaccine and we don't have it.
                        running_total = -3
                        Exit For        'Indicate to exit the loop
                End Select
                SafeNativeMethods.Do_Events
                If running_total = 0 Then
                    ' Only a plain 0 from CheckDose gets here, because the terminal cases leave
                    ' through Exit For first. The token is the 1-based dose number and used_index,
                    ' so dose 3 using index 4 records "3_4".
                    used_doses.Add((nxt + 1).ToString & "_" & used_index.ToString)
                End If
            Next loc
            'OK, now finally resolve any conflicts
            If running_total < 0 Then           'We are having a problem of some kind so solve it
                ' Only negative results reach this block: a deferral or missing earlier doses. A
                ' result of 99 or 9 is returned unchanged.
                If AltSeries.Trim.Length > 0 Then
                    'Grab any associated vaccine that may be next in line
                    Dim altArr() As String = AltSeries.Split(CChar(" "))
                    Dim altSrs As String
                    For loc = 0 To altArr.GetUpperBound(0)
                        altSrs = altArr(loc)
                        nxt = SharedFns.ParseInt(altSrs, -1)
                        ' Tokens outside 1001 to 1999 are skipped, including empty ones from
                        ' doubled spaces.
                        If nxt > 1000 AndAlso nxt < 2000 Then
                            altColln = New ImmVaccine
                            Dim altUsed As Integer = 0
                            altColln = Parent.Get_Reqs(nxt)
                            nxt = altColln.Check_ImmSeries(all_imms, gndr, dob, grd, AssessDate, altUsed, forceRequired)
                            ' An alternate series satisfies this one only with a result from 0
                            ' through 8. A 9 or a negative result falls through to the exemption
                            ' and deferral checks.
                            If nxt >= 0 And nxt < 9 Then
                                'We have meet the requirement by having another series, so show it
                                Me.DueDate = altColln.DueDate
                                Me.Reason = altColln.Reason
                                last_used = altUsed
                                Return nxt
                            End If
                        End If
                    Next

                End If
                ' An exemption outranks a deferral date. If neither applies, the negative code
                ' from the loop is returned as is.
                tmpStr = Get_Exemption(all_imms, Me.Immuniz_Code, AssessDate)
                If tmpStr.Length > 0 Then
                    running_total = ImmRex.Get_ExemptType(tmpStr)
                    Me.DueDate = #12/31/1899#
                    Me.Reason = "Exemption: " & tmpStr
                ElseIf Get_DeferralDate(all_imms, Me.Immuniz_Code, False) > AssessDate Then
                    running_total = 1
                    Me.DueDate = #12/31/1899#
                    Me.Reason = "The Next Due date you have set is still in the future."
                End If
            End If
        End If
        Check_ImmSeries = running_total  'Pass back immunization summary code

    End Function
    Public Shared Function Get_AssociatedVaccines(ByVal immName As String) As ObjectModel.Collection(Of Short)
        Return Get_AssociatedVaccines(ImmRex.Get_ImmCode(immName))
    End Function
    ''' <summary>
    ''' The first entry is always immCod itself, and codes not listed return only that entry. The
    ''' lists are not symmetric: 1007 lists 1006, but 1006 does not list 1007, so results depend on
    ''' which code starts the lookup.
    ''' </summary>
    Public Shared Function Get_AssociatedVaccines(ByVal immCod As Integer) As ObjectModel.Collection(Of Short)
        'add itself
        'return a collection(of short)
        Get_AssociatedVaccines = New ObjectModel.Collection(Of Short)
        Get_AssociatedVaccines.Add(CShort(immCod))
        Select Case ImmCod
            Case = 1001  'MMR
                Get_AssociatedVaccines.Add(CShort(1012)) 'Measles
                Get_AssociatedVaccines.Add(CShort(1019)) 'Rubella
            Case = 1002  '"DTaP" - Combo
                Get_AssociatedVaccines.Add(CShort(1013))  'Tetanus
                Get_AssociatedVaccines.Add(CShort(1014))  'whooping cough (physician drs call pertussis
            Case = CShort(1006)  'Hep B (Adult and Peds)
                Get_AssociatedVaccines.Add(CShort(1025))  'Hep A-B combo
            Case = CShort(1025)  'Hep A-B combo
                Get_AssociatedVaccines.Add(CShort(1006))  'Hep B
                Get_AssociatedVaccines.Add(CShort(1010))  'Hep A
            Case = CShort(1007)  'Hep B (Adolescent)
                Get_AssociatedVaccines.Add(CShort(1006))  'Hep B Adult
                Get_AssociatedVaccines.Add(CShort(1025))  'Hep A-B combo
            Case = CShort(1008)  'Hep B Adol-Pediatric  
                Get_AssociatedVaccines.Add(CShort(1006))  'Hep B Adult
                Get_AssociatedVaccines.Add(CShort(1025))  'Hep A-B combo
            Case = CShort(1009)  'Hep B Adult
                Get_AssociatedVaccines.Add(CShort(1006))  'Hep B Adult
                Get_AssociatedVaccines.Add(CShort(1025))  'Hep A-B combo
            Case = CShort(1019)  'Rubella
                Get_AssociatedVaccines.Add(CShort(1001))  'MMR
                Get_AssociatedVaccines.Add(CShort(1012))  'Measles
            Case = CShort(1012)  'Measles
                Get_AssociatedVaccines.Add(CShort(1001))  'MMR
                Get_AssociatedVaccines.Add(CShort(1019))  'Rubella
            Case = CShort(1013)  'Tetanus
                Get_AssociatedVaccines.Add(CShort(1002))  'DTaP Combo
                Get_AssociatedVaccines.Add(CShort(1014))  'whooping cough (physician drs call pertussis
            Case = CShort(1014)  'Pertussis
                Get_AssociatedVaccines.Add(CShort(1013))  'Tetanus
                Get_AssociatedVaccines.Add(CShort(1002))  'DTaP Combo
            Case = CShort(1010)  'Hep A
                Get_AssociatedVaccines.Add(CShort(1025))  'Hep A-B combo
            Case = CShort(1005)  'Polio (IPV)
                Get_AssociatedVaccines.Add(CShort(1024))  'OPV Polio
            Case = CShort(1024)  'OPV Polio
                Get_AssociatedVaccines.Add(CShort(1005))  'IPV Polio
            Case = CShort(1015)  'Meningeal (Generic)
                Get_AssociatedVaccines.Add(CShort(1027))  'Meningo (60+ months) (CONJUGATE) - A,C,W,Y
                Get_AssociatedVaccines.Add(CShort(1016))  'Meningo MCV4P Conjugate
                Get_AssociatedVaccines.Add(CShort(1017))  'Meningo MPSV4 (Menomune)
                Get_AssociatedVaccines.Add(CShort(1018))  'Meningo Meningococcal conjugate (NonMenactra)
                Get_AssociatedVaccines.Add(CShort(1028))  'Men B dose 1
                Get_AssociatedVaccines.Add(CShort(1029))  'Men B dose 2
            Case = CShort(1027)  'Meningo MCV4 Postexposure Conjugate
                Get_AssociatedVaccines.Add(CShort(1015)) 'Meningeal (Generic)
                Get_AssociatedVaccines.Add(CShort(1016))  'Meningo MCV4P Conjugate
                Get_AssociatedVaccines.Add(CShort(1017))  'Meningo MPSV4 (Menomune)
                Get_AssociatedVaccines.Add(CShort(1018))  'Meningo Meningococcal conjugate (NonMenactra)
                Get_AssociatedVaccines.Add(CShort(1028))  'Men B dose 1
                Get_AssociatedVaccines.Add(CShort(1029))  'Men B dose 2
            Case = CShort(1016)  'Meningo MCV4P Conjugate
                Get_AssociatedVaccines.Add(CShort(1015))  'Meningeal (Generic)
                Get_AssociatedVaccines.Add(CShort(1027))  'Meningo (60+ months) (CONJUGATE) - A,C,W,Y
                Get_AssociatedVaccines.Add(CShort(1017))  'Meningo MPSV4 (Menomune)
                Get_AssociatedVaccines.Add(CShort(1018))  'Meningo Meningococcal conjugate (NonMenactra)
                Get_AssociatedVaccines.Add(CShort(1028))  'Men B dose 1
                Get_AssociatedVaccines.Add(CShort(1029))  'Men B dose 2
            Case = CShort(1017)  'Meningo MPSV4 (Menomune)
                Get_AssociatedVaccines.Add(CShort(1015))  'Meningeal (Generic)
                Get_AssociatedVaccines.Add(CShort(1027))  'Meningo (60+ months) (CONJUGATE) - A,C,W,Y
                Get_AssociatedVaccines.Add(CShort(1016))  'Meningo MCV4P Conjugate
                Get_AssociatedVaccines.Add(CShort(1018))  'Meningo Meningococcal conjugate (NonMenactra)
                Get_AssociatedVaccines.Add(CShort(1028))  'Men B dose 1
                Get_AssociatedVaccines.Add(CShort(1029))  'Men B dose 2
            Case = CShort(1018)  'Meningo Meningococcal conjugate (NonMenactra)
                Get_AssociatedVaccines.Add(CShort(1015))  'Meningeal (Generic)
                Get_AssociatedVaccines.Add(CShort(1027))  'Meningo (60+ months) (CONJUGATE) - A,C,W,Y
                Get_AssociatedVaccines.Add(CShort(1016))  'Meningo MCV4P Conjugate
                Get_AssociatedVaccines.Add(CShort(1017))  'Meningo MPSV4 (Menomune)
                Get_AssociatedVaccines.Add(CShort(1028))  'Men B dose 1
                Get_AssociatedVaccines.Add(CShort(1029))  'Men B dose 2
            Case = CShort(1028)  'Men B dose 1
                Get_AssociatedVaccines.Add(CShort(1015))  'Meningeal (Generic)
                Get_AssociatedVaccines.Add(CShort(1027))  'Meningo (60+ months) (CONJUGATE) - A,C,W,Y
                Get_AssociatedVaccines.Add(CShort(1016))  'Meningo MCV4P Conjugate
                Get_AssociatedVaccines.Add(CShort(1017))  'Meningo MPSV4 (Menomune)
                Get_AssociatedVaccines.Add(CShort(1018))  'Meningo Meningococcal conjugate (NonMenactra)
                Get_AssociatedVaccines.Add(CShort(1029))  'Men B dose 2
            Case = CShort(1029)  'Men B dose 2
                Get_AssociatedVaccines.Add(CShort(1015))  'Meningeal (Generic)
                Get_AssociatedVaccines.Add(CShort(1027))  'Meningo (60+ months) (CONJUGATE) - A,C,W,Y
                Get_AssociatedVaccines.Add(CShort(1016))  'Meningo MCV4P Conjugate
                Get_AssociatedVaccines.Add(CShort(1017))  'Meningo MPSV4 (Menomune)
                Get_AssociatedVaccines.Add(CShort(1018))  'Meningo Meningococcal conjugate (NonMenactra)
                Get_AssociatedVaccines.Add(CShort(1028))  'Men B dose 1
            Case = CShort(1021)  'TB (Tuberculosis) (TB skin test)
                Get_AssociatedVaccines.Add(CShort(1022))  'Tbchest (Tuberculosis TSPOT)
                Get_AssociatedVaccines.Add(CShort(1023))  'TB (Generic TB)
            Case = CShort(1022)  'Tbchest (Tuberculosis TSPOT)
                Get_AssociatedVaccines.Add(CShort(1021))  'TB (Tuberculosis) (TB skin test)
                Get_AssociatedVaccines.Add(CShort(1023))  'TB (Generic TB)
            Case = CShort(1023)  'TB generic TB
                Get_AssociatedVaccines.Add(CShort(1022))  'Tbchest (Tuberculosis TSPOT)
                Get_AssociatedVaccines.Add(CShort(1021))  'TB (Tuberculosis) (TB skin test)
        End Select
    End Function
    Public Function Get_Dates(ByRef all_imms As Immunizations) As ObjectModel.Collection(Of Date)
        Return Get_Dates(all_imms, 19, #12/31/1899#, #12/31/1899#)
    End Function
    Public Function Get_Dates(ByRef all_imms As Immunizations, before_dose As Short) As ObjectModel.Collection(Of Date)
        Return Get_Dates(all_imms, before_dose, #12/31/1899#, #12/31/1899#)
    End Function
    Public Function Get_Dates(ByRef all_imms As Immunizations, before_dose As Short, assess_dat As Date) As ObjectModel.Collection(Of Date)
        Return Get_Dates(all_imms, before_dose, assess_dat, #12/31/1899#)
    End Function
    Public Function Get_Dates(ByRef all_imms As Immunizations, before_dose As Short, assess_dat As Date, dob As Date) As ObjectModel.Collection(Of Date)
        Return Get_Dates(all_imms, before_dose, assess_dat, dob, Me.Immuniz_Code, All_ImmCodes)
    End Function
    ''' <summary>
    ''' Returns a distinct, ascending list of shot dates for every code in lst. Records of ImmCod
    ''' itself count only when Treatment_No is below before_dose, while other codes in lst are not
    ''' limited by treatment number.
    ''' </summary>
    Public Shared Function Get_Dates(ByRef all_imms As Immunizations, before_dose As Short, assess_dat As Date, dob As Date, ImmCod As Short, lst As ObjectModel.Collection(Of Short)) As ObjectModel.Collection(Of Date)
        Dim loc As Integer
        Dim loc2 As Integer
        Dim ok As Boolean
        'Build a list of related dates that should be considered before we process this series
        If assess_dat < #1/1/1950# Then assess_dat = Today
        ' Dates before 1950 are never returned, even when the dob is earlier or missing.
        If dob < #1/1/1950# Then dob = #1/1/1950#
        Get_Dates = New ObjectModel.Collection(Of Date)
        For loc = 0 To all_imms.Count - 1
            With all_imms.Item(loc)
                If lst.Contains(.Immuniz_Code) Then
                    If .Immuniz_Code <> ImmCod OrElse .Treatment_No < before_dose Then
                        ' Shots after the assessment date, and the 12/31/1899 empty value, are
                        ' left out.
                        If .Immunized_On > #1/2/1900# AndAlso .Immunized_On <= assess_dat AndAlso .Immunized_On >= dob Then
                            If Get_Dates.Count = 0 Then
                                Get_Dates.Add(.Immunized_On)
                            Else
                                ok = True
                                ' This is an insertion sort. It stops at the first later date and
                                ' skips an equal one. Inserting day 20 into days 10 and 30 stops
                                ' at index 1, giving 10, 20, 30.
                                For loc2 = 0 To Get_Dates.Count - 1
                                    If Get_Dates.Item(loc2) = .Immunized_On Then
                                        ok = False
                                        Exit For
                                    ElseIf Get_Dates.Item(loc2) > .Immunized_On Then
                                        Exit For
                                    End If
                                Next
                                If ok Then
                                    ' When no later date exists, loc2 ends at Count and the date
                                    ' is appended.
                                    If loc2 <= Get_Dates.Count - 1 Then
                                        Get_Dates.Insert(loc2, .Immunized_On)
                                    Else
                                        Get_Dates.Add(.Immunized_On)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End With
        Next loc
    End Function
    ''' <summary>
    ''' Returns the first deferral found, not the earliest or latest one. The search follows the
    ''' associated-code order, with the code itself first, and then record order. 12/31/1899 means
    ''' none was found.
    ''' </summary>
    Public Shared Function Get_DeferralDate(ByRef all_imms As Immunizations, imm_cod As Short, noAssoCods As Boolean) As Date
        'Find the first Deferral Date for this vaccine in the given group.

        Dim loc1, loc2 As Integer
        Dim imm As Short
        Dim assoCods As ObjectModel.Collection(Of Short)

        If noAssoCods Then
            assoCods = New ObjectModel.Collection(Of Short)
            assoCods.Add(imm_cod)
        Else
            assoCods = Get_AssociatedVaccines(imm_cod)
        End If

        For loc1 = 0 To assoCods.Count - 1
            imm = assoCods(loc1)
            For loc2 = 0 To all_imms.Count - 1
                With all_imms.Item(loc2)
                    If .Immuniz_Code = imm Then
                        If .Deferral_Date > #1/2/1900# Then
                            Return .Deferral_Date
                        End If
                    End If
                End With
            Next loc2
        Next loc1

        'No Deferral Date found
        Return #12/31/1899#
    End Function
    ''' <summary>
    ''' Records are searched in the order of the associated-code list, starting with the code
    ''' itself.
    ''' </summary>
    Public Shared Function Get_Exemption(ByRef all_imms As Immunizations, ByRef imm_cod As Short, assess_dat As Date) As String
        'Find the first Exemption for this vaccine in the given group.

        Dim loc1, loc2 As Integer
        Dim imm As Short
        Dim assoCods As ObjectModel.Collection(Of Short) = Get_AssociatedVaccines(imm_cod)
        Dim tmpStr As String
        For loc1 = 0 To assoCods.Count - 1
            imm = assoCods(loc1)
            For loc2 = 0 To all_imms.Count - 1
                With all_imms.Item(loc2)
                    If .Immuniz_Code = imm Then
                        tmpStr = .Exemption
                        ' An exemption of "Dummy", in any case, is ignored. Any other exemption
                        ' counts only while there is no deferral date or the assessment date is
                        ' still before it.
                        If tmpStr.Length > 0 AndAlso String.Compare(tmpStr, "Dummy", StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                            'Start ot evaluate it
                            If .Deferral_Date < #1/2/1900# OrElse assess_dat < .Deferral_Date Then
                                'Reset the Exemption if time has past
                                If ImmRex.ConsExmptMos > 0 AndAlso 8 = ImmRex.Get_ExemptType(tmpStr) Then
                                    ' A type 8 exemption lapses ConsExmptMos months after
                                    ' Exemption_Date. With 12 months, an exemption dated in March
                                    ' stops counting once the assessment date passes March of the
                                    ' next year. A ConsExmptMos of 0 or less never lapses it.
                                    If .Exemption_Date.AddMonths(ImmRex.ConsExmptMos) < assess_dat Then
                                        tmpStr = ""
                                    End If
                                End If
                                ' The first record that passes the deferral test ends the search
                                ' even when its exemption lapsed and was cleared. Later records
                                ' are not examined.
                                Return tmpStr
                            End If
                        End If
                    End If
                End With
            Next loc2
        Next loc1
        'No Exemption found
        Return ""
    End Function
    ''' <summary>
    ''' True when any record of exactly immcod, without associated codes, has a deferral date after
    ''' asofDate.
    ''' </summary>
    Private Shared Function Has_Deferral(ByRef all_imms As Immunizations, immcod As Short, asofDate As Date) As Boolean
        For loc1 = 0 To all_imms.Count - 1
            With all_imms(loc1)
                If .Immuniz_Code = immcod AndAlso IsDate(.Deferral_Date) AndAlso .Deferral_Date > asofDate Then Return True
            End With
        Next loc1
        Return False
    End Function
End Class
