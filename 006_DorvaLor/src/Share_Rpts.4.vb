Option Compare Text
Imports NAV4_DBAcc

Partial Public Module Share_Rpts

    '   v = Abnormal Vision Limit.
    '   w = Abnormal Hearing Limit (default 1).
    '   x = Abnormal Height Limit (default 10) - number represents the lowest percentile limit.
    '   y = Abnormal Weight Limit (default 25) - number represents the lowest percentile limit.
    Dim v As Integer
    ''' <summary>
    ''' Each limit is loaded on first use and kept for the life of the process; 0 means not loaded
    ''' yet.
    ''' </summary>
    Dim w As Integer
    Dim x As Integer

    Public Function Is_Abnormal_Screening(typ As String, valu As String,
                                          ByRef gndr As String, ByRef age As Integer,
                                          ByVal ht As Double) As Integer
        ' Return Value is a 1-digit status code (normally) where 1 is nomal low, 2 = abnormal borderline high, 3 = abnormal high
        ' (In screening assessments values of less than the 5th percentile are considered abnormally low).
        ' With interpolated Height/Weight percentiles you have to sum the codes to re-create the original code values.
        Dim code_value As Integer = 0
        ' Also reused to receive the two parts of a blood pressure reading from BP_Parse.
        Dim pcent As String = "", z_value As String = "" ' Used to load the percentile and Z-value from the "INTERPOLATED" Table

        Dim pctile As Decimal
        Dim arr_ht_wt() As String
        Dim ht_wt As HtsWts

        Select Case typ
            Case "Vision"
                If v = 0 Then v = Get_AbnVisionLimit()
                ' v is read once and then cached in the module-level field.
                code_value = Passed_Vision(valu, Date.Today.AddYears(-age), v)
            Case "Spinal"
                If valu.Trim.Length = 0 OrElse String.Compare(valu, "N/A", True) = 0 Then
                    code_value = 0 ' No error status if "N/A" or blank is reported
                ElseIf Not IsNumeric(valu) Then
                    code_value = 3 ' Non-numeric means not evaluable
                Else
                    ' CInt rounds, so 7.4 gives 7 (code 0 for borderline 1 to 4, 1 for 5 to 7, 2
                    ' above 7).
                    Select Case CInt(valu)
                        Case Is > 7 : code_value = 2
                        Case Is > 4 : code_value = 1
                        Case Else : code_value = 0
                    End Select
                End If
            Case "Ht/Wt"
                If x = 0 Then
                    ' The "0" prefix makes Val of a blank entry give 0, and Mod 100 keeps the
                    ' limit below 100; a 0 then falls back to the default.
                    x = CInt(Fix(Val("0" & DB_Access.Get_from_Lists(GetINISource("Abnormal_Screen:Height"), "Abnormal_Screen", "Height", "10").Trim) Mod 100))
                    If x = 0 Then x = 10 ' Same as 10%ile
                    y = CInt(Fix(Val("0" & DB_Access.Get_from_Lists(GetINISource("Abnormal_Screen:Weight"), "Abnormal_Screen", "Weight", "25").Trim) Mod 100))
                    If y = 0 Then y = 25 ' Same as 25%ile
                End If

                ' Check the Weight
                ht_wt = New HtsWts
                ' valu is "height:weight"; the appended ":" makes sure element 1 exists when no
                ' weight is given.
                arr_ht_wt = (valu & ":").Split(":"c)
                ' age is in months, so 125 is passed as 10 years and 5 months.
                ht_wt.InterpolateStats(gndr, CShort(age \ 12), age Mod 12, "W",
                                       ParseDbl("0" & arr_ht_wt(1)), pcent, z_value, "")
                ' A percentile that cannot be read becomes 0, which sends control to the z_value
                ' text checks below.
                pctile = CDec(ParseDbl(pcent.Replace("%", ""), 0)) ' Extract NUMERIC value
                ' With y = 25, a weight at or below the 25th or at or above the 75th percentile is
                ' flagged: 2 below the 50th, otherwise 1.
                If (100 - y <= pctile OrElse pctile <= y) AndAlso pctile <> 0 Then
                    ' Borderline or Abnormal
                    If pctile < 50 Then
                        code_value = 2
                    Else
                        code_value = 1
                    End If
                ElseIf pctile = 0 Then
                    ' If Zero then look to see modifying text
                    If z_value = "100%" Then ' If above 95%ile then 2
                        code_value = 2
                    ElseIf z_value = "0%" Then ' If below 5th %ile then 1
                        code_value = 1
                    End If
                End If

                ' Check the Height
                ht_wt.InterpolateStats(gndr, CShort(age \ 12), age Mod 12, "H",
                           ParseDbl("0" & arr_ht_wt(0)), pcent, z_value, "")
                pctile = CDec(ParseDbl(pcent.Replace("%", ""), 0)) ' Extract NUMERIC value
                If (100 - x <= pctile OrElse pctile <= x) AndAlso pctile <> 0 Then
                    ' Borderline or Abnormal
                    If pctile < 50 Then
                        ' Height uses 3 and 6 so the sum with the weight code stays unique, e.g.
                        ' low weight (2) + high height (3) = 5.
                        code_value = code_value + 6
                    Else
                        code_value = code_value + 3
                    End If
                ElseIf pctile = 0 Then
                    ' If Zero then look to see modifying text
                    If z_value = "100%" Then ' If above 95%ile then 6
                        code_value = code_value + 6
                    ElseIf z_value = "0%" Then ' If below 5th %ile then 3
                        code_value = code_value + 3
                    End If
                End If
            Case "Hearing"
                If w = 0 Then
                    ' Mod 8 keeps the failing-frequency limit within 0 to 7.
                    w = CInt(Fix(Val("0" & DB_Access.Get_from_Lists(GetINISource("Abnormal_Screen:Hearing"), "Abnormal_Screen", "Hearing", "1").Trim) Mod 8))
                    If w = 0 Then w = 1 ' Same as "At or poorer than One Frequency"
                End If
                code_value = CInt(IIf(Did_Pass(valu, w), 0, 1)) ' Graduated Response (0/1) from the Number of Failing Frequencies
            Case "Acanthosis"
                If valu.Trim.Length > 0 Then
                    If valu.StartsWith("0") Then code_value = 0 Else code_value = 1 ' Any positive result is fail
                End If
            Case "Dental", "Head Lice"
                If "|PASS|OK|".Contains("|" & valu.Trim.ToUpper & "|") = False Then code_value = 1 ' Any result that is not PASS or OK is Fail
            Case "Drug"
                ' The empty branch leaves code 0 for negative, PASS or OK results.
                If valu.Trim.ToUpper.StartsWith("NEG") OrElse "|PASS|OK|".Contains("|" & valu.Trim.ToUpper & "|") Then
                Else
                    code_value = 1
                End If
            Case "Blood Press"
                ' Readings with a height of 24 or less are not assessed and stay 0.
                If ht > 24 Then
                    If BP_Assess Is Nothing Then BP_Assess = New BloodPressures
                    BP_Parse(valu, pcent, z_value)
                    code_value = BP_Assess.Assessment_No(BP_Assess.Assessment_Percentiles(gndr, CShort(age), ht, ParseInt("0" & pcent, 0), ParseInt("0" & z_value, 0)), "B")
                End If
            Case Else
                If "|PASS|OK|".Contains("|" & valu.Trim.ToUpper & "|") = False Then code_value = 1 ' Any result that is BLANK, NOT TESTED or ABSENT is Failure Status
        End Select
        Return code_value
    End Function

    Public Function Is_Valid_EmailAddress(emAddr As String) As Boolean
        If emAddr.Trim.Length > 0 Then
            Try
                ' The object is built only to test the format; the constructor throws on a
                ' malformed address.
                Dim parsedAddr As New System.Net.Mail.MailAddress(emAddr)
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    Public Function Join_Tables(leftTbl As String, rightTbl As String) As String
        Return Join_Tables(leftTbl, rightTbl, False)
    End Function

End Module
