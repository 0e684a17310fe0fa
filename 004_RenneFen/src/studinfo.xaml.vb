' Backs the medication tab of the StudentInfo window. It copies the selected med's MedGeneral dose
' and tracking lists into the disp_MedDoses and disp_MedTracks collections, which are bound to
' dg_MedDoses and dg_MedTrack. It adds an empty row at the end of a grid when that grid has none
' open, works out the remaining bottle count, and validates a med before the user moves on. Each
' display wrapper points back into mg.Doses or mg.Tracking, so ChkMed uses FindSourceIndex to
' reach the underlying record and colours the wrapper's cells to flag problems. Option Compare
' Text makes the = and <> string tests here case-insensitive, while Contains and StartsWith stay
' case-sensitive, which is why the Sliding test upper-cases first.
Option Compare Text
Imports Microsoft.Win32
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor.Share_Rpts
Imports System.Windows
Imports System.Windows.Controls
Imports System.Speech

Partial Public Class StudentInfo
    Inherits Window

    ''=======================
    ''= Meds vars & support functions
    ''=======================



    Private Sub AssureMedAdditions(ByRef mg As MedGeneral)
        '' Make sure the current med has all its critical parts (dose, tracking info)
        Dim ok4dose As Boolean = True
        ' Each grid gets a new empty row only when none of its current rows is still unfilled, so
        ' repeated calls do not stack up blank entries. The dose check and the tracking check are
        ' independent, and an exception is only logged, and only when uiTrace is on.
        Dim ok4track As Boolean = True
        Dim now As Date = Date.Today
        Dim ndx As Integer
        Try
            ' A dose counts as unfilled when its dosage is blank or starts with the number 0.
            ' Appending " " before StartsWith("0 ") lets a bare "0" match, while "0.5 mg" or "05"
            ' do not.
            For ndx = 0 To disp_MedDoses.Count - 1
                Dim dMD As dispMedDose = disp_MedDoses.Item(ndx)
                If dMD.Dosage.Trim.Length = 0 OrElse (dMD.Dosage & " ").StartsWith("0 ") Then
                    ok4dose = False
                    Exit For
                End If
                dMD = Nothing
            Next
            If ok4dose Then
                mg.InitializeAndAdd_Dose()
                If mg.Doses.Count > 1 Then
                    ' When earlier doses exist, the new dose's StartDate is set to 1/1/1900, which
                    ' ChkMed treats as not yet entered because it rejects any start date before
                    ' 1/3/1900.
                    mg.Doses.Item(mg.Doses.Count - 1).StartDate = #1/1/1900#
                End If
                ' The wrapper is built around the record that InitializeAndAdd_Dose just appended
                ' (the last item of mg.Doses), paired with the med's strength.
                disp_MedDoses.Add(New dispMedDose(mg.Doses.Item(mg.Doses.Count - 1), mg.Strength))
                ' Any pending cell edit is committed and cleared before the grid is rebound and
                ' scrolled to the new last row.
                dg_MedDoses.CommitEdit()
                dg_ClearEdits(dg_MedDoses)
                dg_MedDoses.ItemsSource = disp_MedDoses
                dg_MedDoses.ScrollIntoView(disp_MedDoses.Item(disp_MedDoses.Count - 1))
            End If

            ok4track = True
            For ndx = 0 To mg.Tracking.Count - 1
                ' A tracking row counts as unfilled when its Start_Level is 0 and both its
                ' Brought_Date and Expiration_Date are on or before 1/1/2000; one such row is
                ' enough to stop another being added.
                If mg.Tracking.Item(ndx).Start_Level = 0 AndAlso
                   mg.Tracking.Item(ndx).Brought_Date <= #1/1/2000# AndAlso
                   mg.Tracking.Item(ndx).Expiration_Date <= #1/1/2000# Then
                    ok4track = False
                    Exit For
                End If
            Next
            If ok4track Then
                mg.InitializeAndAdd_Track()
                ' The new row's Brought_Date gets the 1/1/1900 marker, which ChkMed's date checks
                ' read as unset because they compare against 1/3/1900.
                mg.Tracking.Item(mg.Tracking.Count - 1).Brought_Date = #1/1/1900#
                disp_MedTracks.Add(New dispMedTrack(mg.Tracking.Item(mg.Tracking.Count - 1)))
                dg_MedTrack.CommitEdit()
                dg_ClearEdits(dg_MedTrack)
                ' Setting ItemsSource to Nothing first forces the grid to rebind, since assigning
                ' the same collection instance again would not refresh it.
                dg_MedTrack.ItemsSource = Nothing
                dg_MedTrack.ItemsSource = disp_MedTracks
                dg_MedTrack.ScrollIntoView(disp_MedTracks.Item(disp_MedTracks.Count - 1))
            End If
        Catch ex As Exception
            If uiTrace Then Put2LogFile("StudentInfo.AssureMedAdditions: Error=" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both display collections from scratch for curMed, wrapping each dose (with the med
    ''' strength) and each tracking record in list order, so right after this call grid row n
    ''' matches curMed's item n.
    ''' </summary>
    Private Sub Bld_DosesTracks_Disps(ByVal curMed As MedGeneral)
        disp_MedDoses.Clear()
        For ndx As Integer = 0 To curMed.Doses.Count - 1
            disp_MedDoses.Add(New dispMedDose(curMed.Doses.Item(ndx), curMed.Strength))
        Next
        dg_MedDoses.ItemsSource = Nothing
        dg_MedDoses.ItemsSource = disp_MedDoses

        disp_MedTracks.Clear()
        For ndx As Integer = 0 To curMed.Tracking.Count - 1
            disp_MedTracks.Add(New dispMedTrack(curMed.Tracking.Item(ndx)))
        Next
        dg_MedTrack.ItemsSource = Nothing
        dg_MedTrack.ItemsSource = disp_MedTracks
    End Sub

    Private Function CalcMedExpiry(ByRef dMT As dispMedTrack) As String
        Return Date.Today.ToString("M/dd/yy")
    End Function

    Private Function CalcMedsRemaining(ByRef medGen As MedGeneral) As Double
        Dim medsStarting As Double = 0
        Dim medsWithdrawn As Double = 0
        ' The count comes from CalcMedsRemainingSub, which is also handed medsStarting. The result
        ' is clamped into the range 0 to medsStarting, so when medsStarting is 0 any result
        ' becomes 0.
        medsWithdrawn = CalcMedsRemainingSub(medGen, medsStarting)
        ' Example: with medsStarting 30, a result of 34 becomes 30 and a result of -2 becomes 0.
        If medsWithdrawn > medsStarting Then
            medsWithdrawn = medsStarting
        ElseIf medsWithdrawn < 0.0 Then
            medsWithdrawn = 0
        End If
        ' The count appears in the expander header only when the med has tracking rows.
        If medGen.Tracking.Count > 0 Then
            exp_MedCounts.Header = "Bottle data: Count=" & BTZ(medsWithdrawn.ToString)
        Else
            exp_MedCounts.Header = "Bottle data"
        End If
        ' Bold marks low stock. With medsStarting 60, a count of 5 gives 5/60, about 0.083, which
        ' is not above 0.1, so the header goes bold and Send2Clock is not called. A count of 10
        ' gives about 0.167, so Send2Clock is called with "RemLMed" and the student key prefixed
        ' by S, and the font stays normal. A medsStarting of 0 also takes the normal branch.
        If medsStarting = 0 OrElse (medsStarting > 0 AndAlso medsWithdrawn / medsStarting > 0.1) Then
            Send2Clock("RemLMed", "S" & cur_stud.Student_Key.ToString)
            exp_MedCounts.FontWeight = FontWeights.Normal
        Else
            exp_MedCounts.FontWeight = FontWeights.Bold
        End If
        Return medsWithdrawn
    End Function

    ''' <summary>
    ''' Sums Start_Level over the tracking records whose Status() is 2; other records add nothing,
    ''' and an empty list gives 0.
    ''' </summary>
    Private Function CalcMedsStarting(ByRef trck As MedGeneral) As Double
        Dim medsStarting As Double = 0.0
        For ndx As Integer = 0 To trck.Tracking.Count - 1
            Dim dMT As MedTrack = trck.Tracking.Item(ndx)
            If dMT.Status() = 2 Then
                medsStarting += dMT.Start_Level
            End If
            dMT = Nothing
        Next
        Return medsStarting
    End Function


    ''' <summary>
    ''' True only when OK2ChangeMeds allows it and cmd_MedChg is not visible; Hidden and Collapsed
    ''' both count as not visible.
    ''' </summary>
    Private Function canChangeMeds() As Boolean
        ''Be Delete allowed only if the person is allowed to change data

        Return OK2ChangeMeds() AndAlso cmd_MedChg.Visibility <> Visibility.Visible
    End Function

    ''' <summary>
    ''' Returns True when there is nothing to check or every check passes. There is nothing to check
    ''' when no student is selected, no med index is found, Med_Key is below 1, the med is a
    ''' protocol med, it is unmodified, or the strength box is read-only. Returns False when
    ''' dg_MedDose_Validate fails, when a field check fails (a message is shown and control jumps to
    ''' ReselectMed), or when an exception is logged. setFocus only decides whether focus moves to
    ''' the offending field.
    ''' </summary>
    Private Function ChkMed(ByVal setFocus As Boolean) As Boolean
        Dim curStrength As String
        Dim unparsedStrength As String = ""
        Dim indx1 As Integer
        Dim doseIndex As Integer
        Dim ndx As Integer
        Dim msg As String
        Dim unparsedStrengthOnly As Boolean = False
        Try
            If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Entering")
            If Not StudentSelected() Then Return True
            ' Grid-level validation runs first, so a rejected cell edit stops the check before any
            ' med lookup.
            If dg_MedDose_Validate(dg_MedDoses) = False Then Return False
            indx1 = Get_MedIndex()
            If indx1 = -1 Then
                Return True
            End If
            Dim mg As MedGeneral = cur_stud.Medz.Item(indx1)
            With mg
                If .Med_Key < 1 Then
                    '' No med specified yet
                    If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Med not yet specified; continuing.")
                    Return True
                End If
                If isProtocolMed(.Med_Key) Then
                    If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Protocol med; continuing.")
                    Return True
                End If
                If Not .Modified("Any") Then
                    If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-No changes to current med; continuing.")
                    Return True
                End If
                If txt_MedNum.IsReadOnly Then
                    If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Editing not allowed; continuing.")
                    Return True
                End If

                ' Strength is normalised before testing. Blank or "[New]" (matched
                ' case-insensitively) becomes "0". An isStrength_NA strength switches to
                ' unparsedStrength and skips the number test. Anything else gets a leading "0", so
                ' ".5 mg" becomes "0.5 mg" with leading number 0.5, and "250 mg" becomes "0250
                ' mg", still 250.
                curStrength = .Strength.Trim
                If curStrength.Length = 0 OrElse curStrength = "[New]" Then
                    curStrength = "0"
                ElseIf isStrength_NA(curStrength, unparsedStrength) Then
                    unparsedStrengthOnly = True
                    curStrength = unparsedStrength
                Else
                    curStrength = "0" & curStrength
                End If
                If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Strength = " & curStrength)
                ' A leading number of 0, as from "0" or "mg", fails unless the strength is an
                ' unparsed-only one.
                If ParseDbl(GetLeadingNos(curStrength), 0) = 0 AndAlso Not unparsedStrengthOnly Then
                    If setFocus Then
                        txt_MedNum.IsReadOnly = False : txt_MedNum.Focus()
                    End If
                    txt_MedNum.Opacity = 90
                    lv_MedsList.SelectedIndex = Get_MedDisplayIndex(mg)
                    msg = "Please enter the strength for this medication," & CRLF
                    msg &= "or press <Shift><Del> to delete the medication."
                    ShowMsg(msg, "Med Strength Required")
                    GoTo ReselectMed
                Else
                    txt_MedNum.Opacity = 100
                End If

                If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Checking Strength units")
                ' Units are judged by spaces. Because the text was trimmed, a double space can
                ' only be inside it and is treated as a missing unit. No space at all, as in
                ' "0250", means no unit follows the number, while "0250 mg" passes. Unparsed-only
                ' strengths skip only the no-space test.
                If curStrength.Contains("  ") Then
                    If setFocus Then
                        cbo_MedMeasure.IsReadOnly = False : cbo_MedMeasure.Focus()
                    End If
                    cbo_MedMeasure.Opacity = 90
                    lv_MedsList.SelectedIndex = Get_MedDisplayIndex(mg)
                    msg = "Please also enter the units for the strength for this medication," & CRLF
                    msg &= "or press <Shift><Del> to delete the medication."
                    ShowMsg(msg, "Med Strength Units Required")
                    GoTo ReselectMed
                ElseIf Not curStrength.Contains(" ") AndAlso Not unparsedStrengthOnly Then
                    If setFocus Then
                        cbo_MedMeasure.IsReadOnly = False : cbo_MedMeasure.Focus()
                    End If
                    cbo_MedMeasure.Opacity = 90
                    lv_MedsList.SelectedIndex = Get_MedDisplayIndex(mg)
                    msg = "Please enter the units for the strength for this medication," & CRLF
                    msg &= "or press <Shift><Del> to delete the medication."
                    ShowMsg(msg, "Med Strength Units Required")
                    GoTo ReselectMed
                End If
                cbo_MedMeasure.Opacity = 100

                ' A negative Med_No ends the check here with True, after the strength and unit
                ' tests, so the dose and tracking grids are not examined.
                If .Med_No < 0 Then Return True
            End With

            '' Check the dose-level data
            For ndx = 0 To disp_MedDoses.Count - 1
                ' Only wrappers that FindSourceIndex can trace to mg.Doses, and whose record
                ' IsNew, are checked; existing doses pass unchanged.
                Dim dMD As dispMedDose = disp_MedDoses.Item(ndx)
                doseIndex = dMD.FindSourceIndex(mg.Doses)
                If doseIndex <> -1 Then
                    Dim MD As MedDose = mg.Doses.Item(doseIndex)
                    If MD.IsNew Then
                        curStrength = MD.Dosage.Trim()
                        ' The dosage is normalised like the strength. A blank dosage, one starting
                        ' with "[New]", or one whose leading number is 0 becomes "0", and all
                        ' checks for that dose are skipped.
                        If curStrength.Length = 0 OrElse curStrength.StartsWith("[New]") OrElse (curStrength & " ").StartsWith("0 ") Then
                            curStrength = "0"
                        Else
                            curStrength = "0" & curStrength
                        End If
                        If curStrength <> "0" Then
                            ' Any dosage containing "sliding" in any letter case is stored as
                            ' "Sliding" with the amount cleared, and the amount and unit tests are
                            ' skipped; the start and stop date tests below still run.
                            If curStrength.ToUpper.Contains("SLIDING") Then
                                MD.Dosage = "Sliding"
                                dMD.DoseAmt = ""
                                dMD.DoseText = "Sliding"
                                dMD.DoseAmtColor = brush_Window
                                dMD.DoseTextColor = brush_Window
                            Else
                                If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Dosage = " & curStrength)
                                If ParseDbl(GetLeadingNos(curStrength), 0) = 0 Then
                                    ' A zero amount blocks only when a time or frequency is
                                    ' already set; the cell-focus column numbers used below are 0
                                    ' amount, 1 units, 2 frequency, 3 start date and 4 stop date.
                                    If MD.Time_Of_Day > 0 OrElse MD.Frequency.Length > 0 Then
                                        dMD.DoseAmtColor = brush_Required
                                        If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 0)
                                        msg = "Please enter the dosage for this medication," & CRLF
                                        msg &= "or press <Shift><Del> to delete the dose."
                                        ShowMsg(msg, "Med Dosage Required")
                                        GoTo ReselectMed
                                    End If
                                End If
                                dMD.DoseAmtColor = brush_Window

                                If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Checking Dosage units")
                                ' Same space rule as the strength: "05 mg" passes, while "05" asks
                                ' for units.
                                If curStrength.Contains("  ") Then
                                    dMD.DoseTextColor = brush_Required
                                    If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 1)
                                    msg = "Please also enter the units for the dosage for this medication," & CRLF
                                    msg &= "or press <Shift><Del> to delete the dose."
                                    ShowMsg(msg, "Med Dosage Units Required")
                                    GoTo ReselectMed
                                ElseIf Not curStrength.Contains(" ") Then
                                    dMD.DoseTextColor = brush_Required
                                    If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 1)
                                    msg = "Please enter the units for the dosage for this medication," & CRLF
                                    msg &= "or press <Shift><Del> to delete the dose."
                                    ShowMsg(msg, "Med Dosage Units Required")
                                    GoTo ReselectMed
                                End If
                                dMD.DoseTextColor = brush_Window
                            End If

                            If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Checking Start date")
                            ' Start date tests run in order: DBNull, not a date, then before
                            ' 1/3/1900, which also catches the 1/1/1900 marker placed on appended
                            ' doses.
                            If IsDBNull(MD.StartDate) Then
                                dMD.StartDateColor = brush_Required
                                If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 3)
                                msg = "Please enter the Start date for this dose," & CRLF
                                msg &= "or press <Shift><Del> to delete the dose."
                                ShowMsg(msg, "Dose Start date Required")
                                GoTo ReselectMed
                            ElseIf Not IsDate(MD.StartDate) Then
                                dMD.StartDateColor = brush_Required
                                If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 3)
                                msg = "Please enter a valid Start date for this dose," & CRLF
                                msg &= "or press <Shift><Del> to delete the dose."
                                ShowMsg(msg, "Dose Start date Required")
                                GoTo ReselectMed
                            ElseIf MD.StartDate < #1/3/1900# Then
                                dMD.StartDateColor = brush_Required
                                If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 3)
                                msg = "Please enter a Start date for this dose," & CRLF
                                msg &= "or press <Shift><Del> to delete the dose."
                                ShowMsg(msg, "Dose Start date Required")
                                GoTo ReselectMed
                            Else
                                dMD.StartDateColor = brush_Window
                            End If

                            If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Checking Stop date")
                            If IsDBNull(MD.EndDate) Then
                                dMD.EndDateColor = brush_Required
                                If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 4)
                                msg = "Please enter the Stop date for this dose (Start date:" & MD.StartDate.ToString("M/dd/yy") & ")," & CRLF
                                msg &= "or press <Shift><Del> to delete the dose."
                                ShowMsg(msg, "Dose Stop date Required")
                                GoTo ReselectMed
                            ElseIf Not IsDate(MD.EndDate) Then
                                dMD.EndDateColor = brush_Required
                                If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 4)
                                msg = "Please enter a valid Stop date for this dose (Start date:" & MD.StartDate.ToString("M/dd/yy") & ")," & CRLF
                                msg &= "or press <Shift><Del> to delete the dose."
                                ShowMsg(msg, "Dose Stop date Required")
                                GoTo ReselectMed
                            ElseIf MD.EndDate < #1/3/1900# Then
                                dMD.EndDateColor = brush_Required
                                If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 4)
                                msg = "Please enter a Stop date for this dose (Start date:" & MD.StartDate.ToString("M/dd/yy") & ")," & CRLF
                                msg &= "or press <Shift><Del> to delete the dose."
                                ShowMsg(msg, "Dose Stop date Required")
                                GoTo ReselectMed
                            ElseIf MD.EndDate < Date.Today() Then
                                dMD.EndDateColor = brush_Error
                            Else
                                dMD.EndDateColor = brush_Window
                            End If

                            If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Checking Frequency")
                            ' The frequency rule has two parts. First, a dose with no frequency
                            ' and a time outside 1 to 2400 fails. Then, unless the frequency
                            ' contains PRN in any case, a time from 1 to 2400 is still required.
                            ' Example: frequency "BID" with time 0 fails the second test, while
                            ' "prn" with time 0 passes.
                            If MD.Dosage.Trim.Length > 0 AndAlso MD.Dosage <> "[New]" Then
                                If MD.Frequency.Trim.Length = 0 Then
                                    If MD.Time_Of_Day < 1 OrElse MD.Time_Of_Day > 2400 Then
                                        dMD.FrequencyColor = brush_Required
                                        If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 2)
                                        msg = "Please enter either a time or a frequency for this medication dose. [" & MD.Dosage & "]," & CRLF
                                        msg &= "or press <Shift><Del> to delete the dose."
                                        ShowMsg(msg, "Med Time/Frequency Required")
                                        GoTo ReselectMed
                                    End If
                                End If
                                If MD.Frequency.ToUpper.Contains("PRN") Then
                                ElseIf MD.Time_Of_Day < 1 OrElse MD.Time_Of_Day > 2400 Then
                                    dMD.FrequencyColor = brush_Required
                                    If setFocus Then dg_SetCellFocus(dg_MedDoses, disp_MedDoses.IndexOf(dMD), 2)
                                    msg = "Please enter a time for this medication dose. [" & MD.Dosage & "]," & CRLF
                                    msg &= "or press <Shift><Del> to delete the dose."
                                    ShowMsg(msg, "Med Time/Frequency Required")
                                    GoTo ReselectMed
                                End If
                            Else
                                dMD.AdminTimeColor = brush_Window
                                dMD.FrequencyColor = brush_Window
                            End If
                        End If
                    End If
                    MD = Nothing
                End If
            Next  '' Individual dose record
            '' Check the tracking data
            For ndx = 0 To disp_MedTracks.Count - 1
                Dim dMT As dispMedTrack = disp_MedTracks.Item(ndx)
                ' indx1 is reused here for the tracking index; mg was captured earlier, so the med
                ' index is no longer needed, and ReselectMed reads the list selection afresh.
                indx1 = dMT.FindSourceIndex(mg.Tracking)
                If indx1 <> -1 Then
                    Dim MT As MedTrack = mg.Tracking.Item(indx1)
                    If MT.IsNew Then
                        If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Checking discontinue date")
                        ' The need for an expiration date depends on the sign of Start_Level. A
                        ' negative Start_Level needs an Out/Exp date, so DBNull or a date before
                        ' 1/3/1900 fails. A non-negative one may leave it unset. A date before
                        ' today is only coloured brush_Error.
                        If IsDBNull(MT.Expiration_Date) AndAlso MT.Start_Level >= 0 Then
                            dMT.Expiration_DateColor = brush_Window
                        ElseIf IsDBNull(MT.Expiration_Date) AndAlso MT.Start_Level < 0 Then
                            dMT.Expiration_DateColor = brush_Required
                            If setFocus Then dg_SetCellFocus(dg_MedTrack, disp_MedTracks.IndexOf(dMT), 1)
                            msg = "Please enter an 'Out/Exp. date' for this withdrawn medication," & CRLF
                            msg &= "or press <Shift><Del> to delete the entry."
                            ShowMsg(msg, "Med Out date Required")
                            GoTo ReselectMed
                        ElseIf Not IsDate(MT.Expiration_Date) Then
                            dMT.Expiration_DateColor = brush_Required
                            If setFocus Then dg_SetCellFocus(dg_MedTrack, disp_MedTracks.IndexOf(dMT), 1)
                            msg = "Please enter a valid expiration date for this medication (In date:" & MT.Brought_Date.ToString("M/dd/yy") & ")," & CRLF
                            msg &= "or press <Shift><Del> to delete the entry."
                            ShowMsg(msg, "Med Expiry Required")
                            GoTo ReselectMed
                        ElseIf MT.Expiration_Date < #1/3/1900# AndAlso MT.Start_Level >= 0 Then
                            dMT.Expiration_DateColor = brush_Window
                        ElseIf MT.Expiration_Date < #1/3/1900# AndAlso MT.Start_Level < 0 Then
                            dMT.Expiration_DateColor = brush_Required
                            If setFocus Then dg_SetCellFocus(dg_MedTrack, disp_MedTracks.IndexOf(dMT), 1)
                            msg = "Please enter an 'Out/Exp. date' for this withdrawn medication," & CRLF
                            msg &= "or press <Shift><Del> to delete the entry."
                            ShowMsg(msg, "Med Out date Required")
                            GoTo ReselectMed
                        ElseIf MT.Expiration_Date < Date.Today() Then
                            dMT.Expiration_DateColor = brush_Error
                        Else
                            dMT.Expiration_DateColor = brush_Window
                        End If

                        If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Checking Brought In date")
                        ' A row with both dates before 1/3/1900, like the blank row
                        ' AssureMedAdditions appends, passes. Otherwise an unset Brought_Date
                        ' fails when Start_Level is zero or more.
                        If MT.Brought_Date < #1/3/1900# AndAlso MT.Expiration_Date < #1/3/1900# Then
                            dMT.Expiration_DateColor = brush_Window
                        ElseIf MT.Brought_Date < #1/3/1900# AndAlso MT.Start_Level >= 0 Then
                            dMT.Expiration_DateColor = brush_Required
                            If setFocus Then dg_SetCellFocus(dg_MedTrack, disp_MedTracks.IndexOf(dMT), 0)
                            msg = "Please enter an 'In date' for this medication," & CRLF
                            If MT.Start_Level < 0 Then
                                msg &= "or enter the number of meds withdrawn," & CRLF
                            End If
                            msg &= "or press <Shift><Del> to delete the entry."
                            ShowMsg(msg, "Med brought in date Required")
                            GoTo ReselectMed
                        Else
                            dMT.Expiration_DateColor = brush_Window
                        End If
                    End If
                    MT = Nothing
                End If
            Next
            If uiTrace Then Logit.LogMulti("StudentInfo:ChkMed-Leaving")
            Return True

' Every failed check lands here. The selection in lv_MedsList.SelectedIndex (set to mg's display
' index by the strength and unit failures) is applied again by clearing all IsSelected flags,
' marking that item and refreshing the list. Control then falls through to Return False.
ReselectMed:
            indx1 = lv_MedsList.SelectedIndex
            If indx1 > -1 Then
                disp_Meds.deSelectAll(lv_MedsList)
                disp_Meds.Item(indx1).IsSelected = True
                lv_MedsList.SelectedIndex = indx1
                lv_MedsList.Items.Refresh()
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.ChkMed: Error - " & ex.Message)
        End Try
        ' Reached only after ReselectMed or after a logged exception; a successful pass returns
        ' True earlier.
        Return False
    End Function

    ''' <summary>
    ''' Hides the add and change buttons, empties the three display collections and rebinds each
    ''' control to its emptied collection, then blanks every med editing field and resets the counts
    ''' header.
    ''' </summary>
    Private Sub Clear_Tab_Medz()
        '' Set up all the med values
        cmd_MedAdd.Visibility = Visibility.Collapsed
        cmd_MedChg.Visibility = Visibility.Collapsed
        cmd_MedSSChg.Visibility = Visibility.Collapsed

        disp_Meds.Clear()
        lv_MedsList.ItemsSource = Nothing : lv_MedsList.ItemsSource = disp_Meds
        disp_MedDoses.Clear()
        dg_MedDoses.ItemsSource = Nothing : dg_MedDoses.ItemsSource = disp_MedDoses
        disp_MedTracks.Clear()
        dg_MedTrack.ItemsSource = Nothing : dg_MedTrack.ItemsSource = disp_MedTracks

        cbo_Medlist.SelectedIndex = -1
        txt_MedNum.Text = ""
        cbo_MedMeasure.SelectedIndex = -1
        cbo_MedRelease.SelectedIndex = -1
        chk_Phys_Sig_0.IsChecked = False : chk_Phys_Sig_1.IsChecked = False
        chk_Student_Take_Home.IsChecked = False : chk_SHARS_Med.IsChecked = False
        txt_Med_Instructions.Text = ""

        exp_MedCounts.Header = "Med Counts (0)"
    End Sub

End Class
