' Builds each detail row of a student screening summary: student identity fields first, then up to
' nine screening blocks (near, far and color vision, hearing, height/weight, spinal, acanthosis,
' dental, blood pressure). Each character of showSect, in that order, turns its block on with "Y".
' Every shown block takes the most recent matching record from scrns and turns it into date,
' referral, measure, notes and concern labels. A running offset lft shifts each later block up to
' sit under the blocks actually shown. Option Compare Text makes every "=" string test below, such
' as "Y" or "Pass", case-insensitive.
Option Compare Text

Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports RptStuf
Imports NAV4_DBAcc.SharedFns
Imports System.Collections.ObjectModel
Partial Public Class RptScreeningsEval
    Inherits NABaseRpt

#Region "Detail Format routine follows"

    ''' <summary>
    ''' Runs once per detail record as ActiveReports formats the section; it reads the current row
    ''' dr and the screening collection scrns, which are shared report state set outside this
    ''' handler.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Static keeps this count across Format calls on the same report instance, so it counts
        ' records formatted rather than resetting each time.
        Static fmtCnt As Integer = 0  ' KEEP Static declarations at beginning 
        ' reg, fs and mi are reused scratch strings: name parts first, then eye values, hearing
        ' and spinal flag strings, and finally the height/weight concern text.
        Dim reg As String, fs As String, mi As String, gnd As String, dt As String, htWtTxt As String
        Dim gradeNo As Integer, bmi As Double, it As Integer, ix As Integer
        Dim abnLevel As Integer, age_months As Integer, age_years As Integer
        Dim lft As Single
        Dim dofb As Date


        'Declarations above are KEEPERS
        '---------------------------------------------------------------
        'Put your variable declarations above this line
        'Try/Catch & End Try covers rest of routine
        'Put your own code inside Try/Catch block, but keep Next line at end
        '---------------------------------------------------------------

        reg = ""
        ' Starting these empty means a block that reads them before setting them sees empty text
        ' rather than leftovers from the previous record.
        fs = ""
        mi = ""
        ' lft is the vertical shift, in report units, added to each block's labels; it grows by
        ' 0.85 for every block that is shown.
        lft = 0
        Try
            ' With no data row there is nothing to format; leaving here skips the record count and
            ' all label updates.
            If dr Is Nothing Then Exit Sub

            ' Reset per record because the hearing, spinal and acanthosis blocks use whatever
            ' age_years an earlier shown block computed, or this 0 if none did.
            age_years = 0
            fmtCnt += 1
            '----------------------------------------------------------

            If GenDB.drStr(dr, "Student_ID").Trim.Length > 0 Then
                ' Surrounding spaces pad the ID inside its label; a blank ID becomes 20 spaces so
                ' the label keeps its width.
                fs = " " & GenDB.drStr(dr, "Student_ID").Trim & " "
            Else
                fs = Space(20)
            End If
            lbl_StudID.Text = fs

            '-------Student's name-------------
            reg = GenDB.drStr(dr, "Last_Name")
            fs = GenDB.drStr(dr, "First_Name")
            mi = GenDB.drStr(dr, "Middle_Initial")
            ' Bld_Name combines last, first and middle initial into one display name.
            fs = SharedFns.Bld_Name(reg, fs, mi)
            lbl_StudName.Text = " " & fs & " "

            '-------Student's Grade-------------
            gradeNo = GenDB.drShrt(dr, "Yr_Started_K")
            ' A zero start year means the grade is unknown and the label is blanked; otherwise
            ' Calc_Grade turns the start year into a grade number and Convert_Grade turns that
            ' into its display text.
            If gradeNo = 0 Then
                fs = ""
            Else
                gradeNo = Calc_Grade(gradeNo)
                fs = " " & Convert_Grade(gradeNo) & " "
            End If
            lbl_Grade.Text = fs

            '--------Date of birth---------
            dofb = GenDB.drDat(dr, "Date_of_Birth")
            ' Dates before 1/3/1900 are treated as a missing birth date, so the label shows 12
            ' blanks instead of a meaningless date.
            If dofb < #1/3/1900# Then
                fs = Space(12)
            Else
                fs = " " & dofb.ToString("M/dd/yy")
            End If
            lbl_DOB.Text = fs

            '----------Gender--------------
            gnd = GenDB.drStr(dr, "Gender")
            ' Under Option Compare Text the lowercase cases are already covered by the uppercase
            ' ones; any other value, including empty, leaves the gender blank.
            Select Case gnd
                Case "M", "m"
                    fs = " Male "
                Case "F", "f"
                    fs = " Female "
                Case Else
                    fs = Space(12)
            End Select
            lbl_Gender.Text = fs

            '-------------------  Vision- Near  -------------------------

            If showSect.Substring(0, 1) = "Y" Then
                ' Near vision is always the first block and never moves; its label positions are
                ' the anchor that every later block adds lft to.
                Dim drVisN As Screening

                drVisN = MostRecentScrn(scrns, "Vision", "Near")
                ' Age is measured at the screening date, not today. Calc_Age gives months, then
                ' integer division gives years, clamped to 3..18; for example 100 months gives 8,
                ' and 30 months gives 2, which is raised to 3.
                If dofb < #1/3/1900# Then
                    age_months = 0
                    age_years = 0
                Else
                    age_months = Calc_Age(dofb, drVisN.Screening_Date)
                    age_years = age_months \ 12
                    If age_years < 3 Then
                        age_years = 3
                    ElseIf age_years > 18 Then
                        age_years = 18
                    End If
                End If
                ' abnLevel above zero is later passed to SumryMsg as the abnormal flag for the
                ' concern message.
                abnLevel = Is_Abnormal_Screening(drVisN.Screening_Type, drVisN.Screening_Value, gnd, age_years)

                If drVisN.Referred = True Then
                    lbl_VisN_Referred.Text = "(referral sent)"
                Else
                    lbl_VisN_Referred.Text = ""
                End If
                lbl_VisN_Date.Text = drVisN.Screening_Date.ToString("M/d/yy")
                lbl_VisN_Notes.Text = CleanNotes(drVisN.Notes)
                ' After VisionParse the three strings are read as left eye (reg), right eye (fs)
                ' and both eyes (mi).
                drVisN.VisionParse(reg, fs, mi)
                dt = ""
                ' Builds the acuity text in right, left, both order, joined by three spaces; for
                ' example right "20/20" and left "20/40" give "Right eye: 20/20   Left eye:
                ' 20/40". The both-eyes part appears only when ShowVisBothEyes is on.
                If reg.Length = 0 AndAlso fs.Length = 0 AndAlso mi.Length = 0 Then
                    dt = ""
                Else
                    If fs.Length > 0 Then dt = "Right eye: " & fs
                    If reg.Length > 0 Then
                        If dt.Length > 0 Then dt &= "   "
                        dt &= "Left eye: " & reg
                    End If
                    If mi.Length > 0 AndAlso NA_Globals.ShowVisBothEyes = True Then
                        If dt.Length > 0 Then dt &= "   "
                        dt &= "Both eyes: " & mi
                    End If
                End If
                ' A named device replaces the generic "Acuity" caption.
                If drVisN.Device.Trim.Length > 0 Then
                    lbl_VisN_Measure.Text = drVisN.Device & ": " & dt
                Else
                    lbl_VisN_Measure.Text = "Acuity: " & dt
                End If

                ' The concern text comes from the screening's type, referral, completion and
                ' under-care flags, its measure, and whether abnLevel marked it abnormal.
                lbl_VisN_Concern.Text = SumryMsg(drVisN.Screening_Type, drVisN.Referred, drVisN.Completed,
                                                 drVisN.Under_Care, drVisN.Screening_Measure, abnLevel > 0)
                drVisN = Nothing

                ' Reserves one block height so the next shown block lands below this one.
                lft += 0.85F
            End If
            '-----------------------   Vision- Far  -----------------------

            If showSect.Substring(1, 1) = "Y" Then
                Dim drVisF As Screening

                ' Each label is placed at its near-vision counterpart's Top plus lft, so if near
                ' vision is hidden (lft 0) far vision takes its place exactly.
                lbl_VisF_Hdr.Top = lbl_VisN_Hdr.Top + lft
                lbl_VisF_Concern.Top = lbl_VisN_Concern.Top + lft
                lbl_VisF_Referred.Top = lbl_VisN_Referred.Top + lft
                lbl_VisF_DateLbl.Top = lbl_VisN_DateLbl.Top + lft
                lbl_VisF_Date.Top = lbl_VisN_Date.Top + lft
                lbl_VisF_Measure.Top = lbl_VisN_Measure.Top + lft
                lbl_VisF_NotesLbl.Top = lbl_VisN_NotesLbl.Top + lft
                lbl_VisF_Notes.Top = lbl_VisN_Notes.Top + lft

                ' Same steps as near vision, using the far-vision record and its own screening
                ' date for the age.
                drVisF = MostRecentScrn(scrns, "Vision", "Far")
                If dofb < #1/3/1900# Then
                    age_months = 0
                    age_years = 0
                Else
                    age_months = Calc_Age(dofb, drVisF.Screening_Date)
                    age_years = age_months \ 12
                    If age_years < 3 Then
                        age_years = 3
                    ElseIf age_years > 18 Then
                        age_years = 18
                    End If
                End If
                abnLevel = Is_Abnormal_Screening(drVisF.Screening_Type, drVisF.Screening_Value, gnd, age_years)

                If drVisF.Referred = True Then
                    lbl_VisF_Referred.Text = "(referral sent)"
                Else
                    lbl_VisF_Referred.Text = ""
                End If
                lbl_VisF_Date.Text = drVisF.Screening_Date.ToString("M/d/yy")
                lbl_VisF_Notes.Text = CleanNotes(drVisF.Notes)
                ' VisionParse again refills reg, fs and mi as left, right and both-eye values for
                ' this record.
                drVisF.VisionParse(reg, fs, mi)
                dt = ""
                If reg.Length = 0 AndAlso fs.Length = 0 AndAlso mi.Length = 0 Then
                    dt = ""
                Else
                    If fs.Length > 0 Then dt = "Right eye: " & fs
                    If reg.Length > 0 Then
                        If dt.Length > 0 Then dt &= "   "
                        dt &= "Left eye: " & reg
                    End If
                    If mi.Length > 0 AndAlso NA_Globals.ShowVisBothEyes = True Then
                        If dt.Length > 0 Then dt &= "   "
                        dt &= "Both eyes: " & mi
                    End If
                End If
                If drVisF.Device.Trim.Length > 0 Then
                    lbl_VisF_Measure.Text = drVisF.Device & ": " & dt
                Else
                    lbl_VisF_Measure.Text = "Acuity: " & dt
                End If

                lbl_VisF_Concern.Text = SumryMsg(drVisF.Screening_Type, drVisF.Referred, drVisF.Completed,
                                                 drVisF.Under_Care, drVisF.Screening_Measure, abnLevel > 0)
                drVisF = Nothing
                ' Step down past this block for the next one.
                lft += 0.85F
            End If

            '-----------------------    Color Vision  -----------------

            If showSect.Substring(2, 1) = "Y" Then
                ' Color vision shows the stored result text directly and does not use age or
                ' abnLevel.
                Dim drVisC As Screening

                lbl_VisC_Hdr.Top = lbl_VisN_Hdr.Top + lft
                lbl_VisC_Concern.Top = lbl_VisN_Concern.Top + lft
                lbl_VisC_Referred.Top = lbl_VisN_Referred.Top + lft
                lbl_VisC_DateLbl.Top = lbl_VisN_DateLbl.Top + lft
                lbl_VisC_Date.Top = lbl_VisN_Date.Top + lft
                lbl_VisC_Measure.Top = lbl_VisN_Measure.Top + lft
                lbl_VisC_NotesLbl.Top = lbl_VisN_NotesLbl.Top + lft
                lbl_VisC_Notes.Top = lbl_VisN_Notes.Top + lft

                drVisC = MostRecentScrn(scrns, "Vision", "Color")

                If drVisC.Referred = True Then
                    lbl_VisC_Referred.Text = "(referral sent)"
                Else
                    lbl_VisC_Referred.Text = ""
                End If
                lbl_VisC_Date.Text = drVisC.Screening_Date.ToString("M/d/yy")
                lbl_VisC_Notes.Text = CleanNotes(drVisC.Notes)
                ' The raw result text is the measure, for example "Pass".
                lbl_VisC_Measure.Text = drVisC.Result

                ' Only a result equal to "Pass" (any case) counts as no concern; empty or any
                ' other result gives the evaluation message.
                If drVisC.Result = "Pass" Then
                    lbl_VisC_Concern.Text = "No health concerns -- congratulations!"
                Else
                    lbl_VisC_Concern.Text = "Health concern -- professional evaluation recommended"
                End If

                drVisC = Nothing
                lft += 0.85F
            End If
            '-----------------------   Hearing  -----------------
            If showSect.Substring(3, 1) = "Y" Then
                ' Hearing is placed with the same lft offset scheme as the other blocks.
                Dim drHear As Screening

                lbl_Hear_Hdr.Top = lbl_VisN_Hdr.Top + lft
                lbl_Hear_Concern.Top = lbl_VisN_Concern.Top + lft
                lbl_Hear_Referred.Top = lbl_VisN_Referred.Top + lft
                lbl_Hear_DateLbl.Top = lbl_VisN_DateLbl.Top + lft
                lbl_Hear_Date.Top = lbl_VisN_Date.Top + lft
                lbl_Hear_Measure.Top = lbl_VisN_Measure.Top + lft
                lbl_Hear_NotesLbl.Top = lbl_VisN_NotesLbl.Top + lft
                lbl_Hear_Notes.Top = lbl_VisN_Notes.Top + lft

                drHear = MostRecentScrn(scrns, "Hearing", "")
                ' No age is computed here; age_years is whatever an earlier shown block set this
                ' record, or 0.
                abnLevel = Is_Abnormal_Screening(drHear.Screening_Type, drHear.Screening_Value, gnd, age_years)

                If drHear.Referred = True Then
                    lbl_Hear_Referred.Text = "(referral sent)"
                Else
                    lbl_Hear_Referred.Text = ""
                End If
                lbl_Hear_Date.Text = drHear.Screening_Date.ToString("M/d/yy")

                ' The db level text is shown as stored in Screening_Measure.
                lbl_Hear_Measure.Text = "db Level: " & drHear.Screening_Measure

                'Summary message portion
                lbl_Hear_Concern.Text = SumryMsg(drHear.Screening_Type, drHear.Referred, drHear.Completed,
                                                 drHear.Under_Care, drHear.Screening_Measure, abnLevel > 0)

                dt = ""
                ' The value is read as fixed positions: for each of five frequencies i (0..4),
                ' character 2i is the left ear and 2i+1 the right ear, with "Y" meaning pass;
                ' characters 2i+12 and 2i+13 hold the frequency prefix. A non-empty value
                ' therefore needs at least 22 characters, or Substring throws into the Catch.
                fs = drHear.Screening_Value.Trim
                If fs.Length > 0 Then
                    For it = 0 To 4
                        ' A "." in the left-ear slot marks a frequency that was not tested, and it
                        ' is left out.
                        If Not (fs.Substring(it * 2, 1) = ".") Then
                            ' The frequency label is the two-character prefix passed through BLZ
                            ' with "00 Hz" appended, followed by the right-ear result.
                            mi = BLZ(fs.Substring(it * 2 + 12, 2)) & "00 Hz" & ":  " & "Right ear - "
                            If fs.Substring(it * 2 + 1, 1) = "Y" Then
                                mi &= "Pass"
                            Else
                                mi &= "Fail"
                            End If
                            If fs.Substring(it * 2, 1) = "Y" Then
                                mi &= "    Left ear - Pass"
                            Else
                                mi &= "    Left ear - Fail"
                            End If
                            ' Each tested frequency gets its own line.
                            If dt.Length > 0 Then dt &= CRLF
                            dt &= mi
                        End If
                    Next
                End If
                'Add Notes, if exists.
                fs = CleanNotes(drHear.Notes)
                ' Notes go on a new line only when both frequency lines and notes exist, so
                ' neither part gets a stray leading or trailing line break.
                If dt.Length > 0 AndAlso fs.Length > 0 Then dt &= CRLF
                lbl_Hear_Notes.Text = dt & fs
                drHear = Nothing

                lft += 0.85F
            End If
            '-----------------------    Height / Weight -----------------

            If showSect.Substring(4, 1) = "Y" Then
                ' Height/weight is placed with the same lft offset scheme.
                Dim dr_HtWt As Screening

                lbl_HtWt_Hdr.Top = lbl_VisN_Hdr.Top + lft
                lbl_HtWt_Concern.Top = lbl_VisN_Concern.Top + lft
                lbl_HtWt_Referred.Top = lbl_VisN_Referred.Top + lft
                lbl_HtWt_DateLbl.Top = lbl_VisN_DateLbl.Top + lft
                lbl_HtWt_Date.Top = lbl_VisN_Date.Top + lft
                lbl_HtWt_Measure.Top = lbl_VisN_Measure.Top + lft
                lbl_HtWt_NotesLbl.Top = lbl_VisN_NotesLbl.Top + lft
                lbl_HtWt_Notes.Top = lbl_VisN_Notes.Top + lft

                dr_HtWt = MostRecentScrn(scrns, "Ht/Wt", "")
                If dofb < #1/3/1900# Then
                    age_months = 0
                    age_years = 0
                Else
                    age_months = Calc_Age(dofb, dr_HtWt.Screening_Date)
                    age_years = age_months \ 12
                    If age_years < 3 Then
                        age_years = 3
                    ElseIf age_years > 18 Then
                        age_years = 18
                    End If
                End If
                ' This call passes age in months (not the clamped years) to the abnormality check.
                abnLevel = Is_Abnormal_Screening(dr_HtWt.Screening_Type, dr_HtWt.Screening_Value, gnd, age_months)

                If dr_HtWt.Referred = True Then
                    lbl_HtWt_Referred.Text = "(referral sent)"
                Else
                    lbl_HtWt_Referred.Text = ""
                End If
                lbl_HtWt_Date.Text = dr_HtWt.Screening_Date.ToString("M/d/yy")


                lbl_HtWt_Notes.Text = CleanNotes(dr_HtWt.Notes)

                Dim ht As Double = 0
                Dim wt As Double = 0
                ' Defaults shown when no usable height or weight is found.
                htWtTxt = "[Unknown]"
                reg = "Health assessment cannot be determined"
                ' HtWtParse is skipped for an empty value, leaving ht and wt at 0, so the defaults
                ' stay.
                If dr_HtWt.Screening_Value.Length > 0 Then dr_HtWt.HtWtParse(ht, wt)

                'process height/weight and latest bmi values if sufficient data
                If ht > 24 OrElse wt > 20 Then
                    ' Values are used when height exceeds 24 inches or weight exceeds 20 pounds;
                    ' only then is BMI computed and SumryMsg asked for the concern, otherwise
                    ' "cannot be determined" stays.
                    bmi = Calc_BMI(ht, wt)
                    ' Math.Floor drops the fraction before the integer divide.
                    ' For example, 71.6 gives 71, then 5 feet with 11.6 inches remaining.
                    it = CInt(Math.Floor(ht)) \ 12
                    htWtTxt = "Height: " & it.ToString & "' " & RoundNum(ht - (it * 12), 0.005).ToString & """ (" & RoundNum(ht, 0.005).ToString & """)"
                    ' Weight is printed unformatted in pounds, and BMI with one decimal place, for
                    ' example 22.4.
                    htWtTxt &= "    Weight: " & wt.ToString & " lbs."
                    htWtTxt &= "    BMI: " & bmi.ToString("#0.0")

                    ' reg is reused here to hold the concern text written to the label below.
                    reg = SumryMsg(dr_HtWt.Screening_Type, dr_HtWt.Referred, dr_HtWt.Completed,
                                                                         dr_HtWt.Under_Care, dr_HtWt.Screening_Measure, abnLevel > 0)
                End If
                ' Both labels are written whether or not the data was sufficient, so a record with
                ' no values shows "[Unknown]".
                lbl_HtWt_Measure.Text = "Values: " & htWtTxt
                lbl_HtWt_Concern.Text = reg

                dr_HtWt = Nothing

                lft += 0.85F
            End If
            '-----------------------    spinal  -----------------

            If showSect.Substring(5, 1) = "Y" Then
                ' Spinal is placed with the same lft offset scheme.
                Dim drSp As Screening

                lbl_Spinal_Hdr.Top = lbl_VisN_Hdr.Top + lft
                lbl_Spinal_Concern.Top = lbl_VisN_Concern.Top + lft
                lbl_Spinal_Referred.Top = lbl_VisN_Referred.Top + lft
                lbl_Spinal_DateLbl.Top = lbl_VisN_DateLbl.Top + lft
                lbl_Spinal_Date.Top = lbl_VisN_Date.Top + lft
                lbl_Spinal_Measure.Top = lbl_VisN_Measure.Top + lft
                lbl_Spinal_NotesLbl.Top = lbl_VisN_NotesLbl.Top + lft
                lbl_Spinal_Notes.Top = lbl_VisN_Notes.Top + lft

                drSp = MostRecentScrn(scrns, "Spinal", "")
                ' As with hearing, the age passed here is carried over from an earlier block or is
                ' 0.
                abnLevel = Is_Abnormal_Screening(drSp.Screening_Type, drSp.Screening_Value, gnd, age_years)

                If drSp.Referred = True Then
                    lbl_Spinal_Referred.Text = "(referral sent)"
                Else
                    lbl_Spinal_Referred.Text = ""
                End If
                lbl_Spinal_Date.Text = drSp.Screening_Date.ToString("M/d/yy")
                dt = drSp.Screening_Value.Trim
                ' "N/A" in any case is shown as an empty scoliometer reading.
                If dt.ToUpper = "N/A" Then dt = ""
                lbl_Spinal_Measure.Text = "Scoliometer: " & dt

                dt = ""
                fs = drSp.ExtraInfo.Trim

                If fs.ToUpper.Contains("Y") Then
                    ' Observation flags are only decoded when at least one "Y" is present; obs
                    ' supplies the display names by index and needs at least nine entries.
                    Dim obs As Collection(Of String) = Spinal_Observation_List()
                    ' Padding to 15 characters keeps every Substring below in range for short flag
                    ' strings.
                    fs = fs.PadRight(15, " "c)
                    ' Positions 0..11 hold right/left pairs for observations 0..5; positions
                    ' 12..14 hold single flags for observations 6..8 (6 + it). For example "YN" at
                    ' the start gives "obs(0) (right)".
                    For it = 0 To 8
                        If it < 6 Then
                            If fs.Substring(it * 2, 1) = "Y" Then dt &= " / " & obs(it) & " (right)"
                            If fs.Substring((it * 2) + 1, 1) = "Y" Then dt &= " / " & obs(it) & " (left)"
                        Else
                            If fs.Substring(6 + it, 1) = "Y" Then dt &= " / " & obs(it)
                        End If
                    Next it
                    ' Every item is prefixed with " / ", so the first prefix is stripped; two
                    ' items give "A (right) / B (left)".
                    If dt.StartsWith(" / ") Then dt = dt.Substring(3)
                End If
                ' Observations, when present, sit on their own line above the notes.
                If dt.Length > 0 Then dt &= CRLF
                lbl_Spinal_Notes.Text = dt & CleanNotes(drSp.Notes)

                lbl_Spinal_Concern.Text = SumryMsg(drSp.Screening_Type, drSp.Referred, drSp.Completed,
                                                 drSp.Under_Care, drSp.Screening_Measure, abnLevel > 0)
                drSp = Nothing
                lft += 0.85F
            End If

            '-----------------------    Acanthosis  -----------------


            If showSect.Substring(6, 1) = "Y" Then
                ' Acanthosis is placed with the same lft offset scheme.
                Dim drAk As Screening

                lbl_Acanth_Hdr.Top = lbl_VisN_Hdr.Top + lft
                lbl_Acanth_Concern.Top = lbl_VisN_Concern.Top + lft
                lbl_Acanth_Referred.Top = lbl_VisN_Referred.Top + lft
                lbl_Acanth_DateLbl.Top = lbl_VisN_DateLbl.Top + lft
                lbl_Acanth_Date.Top = lbl_VisN_Date.Top + lft
                lbl_Acanth_Measure.Top = lbl_VisN_Measure.Top + lft
                lbl_Acanth_NotesLbl.Top = lbl_VisN_NotesLbl.Top + lft
                lbl_Acanth_Notes.Top = lbl_VisN_Notes.Top + lft

                drAk = MostRecentScrn(scrns, "Acanthosis", "")
                abnLevel = Is_Abnormal_Screening(drAk.Screening_Type, drAk.Screening_Value, gnd, age_years)

                If drAk.Referred = True Then
                    lbl_Acanth_Referred.Text = "(referral sent)"
                Else
                    lbl_Acanth_Referred.Text = ""
                End If
                lbl_Acanth_Date.Text = drAk.Screening_Date.ToString("M/d/yy")
                lbl_Acanth_Notes.Text = CleanNotes(drAk.Notes)
                fs = drAk.Screening_Value.Trim
                ' An empty value reads as not present and "P" (any case) as present; any other
                ' code is shown as stored, untrimmed.
                If fs.Length = 0 Then
                    dt = "AN not present"
                ElseIf fs = "P" Then
                    dt = "AN present"
                Else
                    dt = drAk.Screening_Value
                End If
                lbl_Acanth_Measure.Text = "Degree: " & dt

                lbl_Acanth_Concern.Text = SumryMsg(drAk.Screening_Type, drAk.Referred, drAk.Completed,
                                                 drAk.Under_Care, drAk.Screening_Measure, abnLevel > 0)
                drAk = Nothing
                lft += 0.85F
            End If

            '-----------------------    dental  -----------------
            If showSect.Substring(7, 1) = "Y" Then
                ' Dental is placed with the same lft offset scheme.
                Dim dr_Den As Screening

                lbl_Dental_Hdr.Top = lbl_VisN_Hdr.Top + lft
                lbl_Dental_Concern.Top = lbl_VisN_Concern.Top + lft
                lbl_Dental_Referred.Top = lbl_VisN_Referred.Top + lft
                lbl_Dental_DateLbl.Top = lbl_VisN_DateLbl.Top + lft
                lbl_Dental_Date.Top = lbl_VisN_Date.Top + lft
                lbl_Dental_Measure.Top = lbl_VisN_Measure.Top + lft
                lbl_Dental_NotesLbl.Top = lbl_VisN_NotesLbl.Top + lft
                lbl_Dental_Notes.Top = lbl_VisN_Notes.Top + lft

                dr_Den = MostRecentScrn(scrns, "Dental", "")

                If dr_Den.Referred = True Then
                    lbl_Dental_Referred.Text = "(referral sent)"
                Else
                    lbl_Dental_Referred.Text = ""
                End If
                lbl_Dental_Date.Text = dr_Den.Screening_Date.ToString("M/d/yy")
                ' This notes text is replaced below by the combined observations and notes.
                lbl_Dental_Notes.Text = CleanNotes(dr_Den.Notes)

                fs = dr_Den.ExtraInfo.Trim
                dt = ""
                If fs.Length > 0 Then
                    ' ExtraInfo holds bracketed items; "[Cavities][Gum]" becomes "Cavities / Gum"
                    ' by joining adjacent brackets with " / " and then dropping the rest.
                    fs = dr_Den.ExtraInfo.Replace("][", " / ").Replace("[", "").Replace("]", "")
                    If fs.Length > 0 Then dt &= fs
                End If
                ' The caption is added only when observations exist.
                If dt.Length > 0 Then dt = "Observations: " & dt
                fs = CleanNotes(dr_Den.Notes)
                ' Observations and notes are joined on separate lines; with only notes, the notes
                ' stand alone; with neither, the label is empty.
                If dt.Length > 0 AndAlso fs.Length > 0 Then
                    dt &= CRLF & fs
                Else
                    If fs.Length > 0 Then
                        dt = fs
                    End If
                End If
                lbl_Dental_Notes.Text = dt

                ' As with color vision, only a "Pass" result gives the no-concern message.
                If dr_Den.Result = "Pass" Then
                    lbl_Dental_Concern.Text = "No health concern -- congratulations!"
                Else
                    lbl_Dental_Concern.Text = "Health concern -- Professional evaluation recommended"
                End If

                dr_Den = Nothing
                lft += 0.85F

            End If

            '-----------------------    Blood Pressure  -----------------
            If showSect.Substring(8, 1) = "Y" Then
                ' Blood pressure is placed with the same lft offset scheme and computes its own
                ' clamped age.
                Dim dr_BP As Screening

                lbl_BP_Hdr.Top = lbl_VisN_Hdr.Top + lft
                lbl_BP_Concern.Top = lbl_VisN_Concern.Top + lft
                lbl_BP_Referred.Top = lbl_VisN_Referred.Top + lft
                lbl_BP_DateLbl.Top = lbl_VisN_DateLbl.Top + lft
                lbl_BP_Date.Top = lbl_VisN_Date.Top + lft
                lbl_BP_Measure.Top = lbl_VisN_Measure.Top + lft
                lbl_BP_NotesLbl.Top = lbl_VisN_NotesLbl.Top + lft
                lbl_BP_Notes.Top = lbl_VisN_Notes.Top + lft

                dr_BP = MostRecentScrn(scrns, "Blood Press", "")
                If dofb < #1/3/1900# Then
                    age_months = 0
                    age_years = 0
                Else
                    age_months = Calc_Age(dofb, dr_BP.Screening_Date)
                    age_years = age_months \ 12
                    If age_years < 3 Then
                        age_years = 3
                    ElseIf age_years > 18 Then
                        age_years = 18
                    End If
                End If
                ' An extra numeric value from ExtraInfo goes to the abnormality check; it stays 0
                ' when ExtraInfo is empty or does not parse.
                Dim addnl_dbl As Double = 0.0
                'next section for BP
                dt = dr_BP.ExtraInfo.Trim
                If dt.Length > 0 Then
                    'ensure "new" format not exist
                    ix = dt.IndexOf("|")
                    ' When a "|" is present, only the text after the first "|" is kept; for
                    ' example "x|98: y" becomes "98: y".
                    If ix > -1 Then dt = (dt & " ").Substring(ix + 1).Trim
                    If dt.Length > 0 Then
                        ' Text from the first ":" on is dropped, so "98: y" becomes "98", which
                        ' ParseDbl reads as 98 (falling back to 0).
                        ix = dt.IndexOf(":")
                        If ix > -1 Then dt = dt.Substring(0, ix).Trim
                        addnl_dbl = ParseDbl(dt, 0)
                    End If
                End If

                ' This is the only block passing the extra value to Is_Abnormal_Screening.
                abnLevel = Is_Abnormal_Screening(dr_BP.Screening_Type, dr_BP.Screening_Value, gnd, age_years, addnl_dbl)
                ' Level 1 is lowered to 0, so for blood pressure only levels above 1 mark the
                ' reading as a concern.
                If abnLevel = 1 Then
                    abnLevel = 0
                End If
                If dr_BP.Referred = True Then
                    lbl_BP_Referred.Text = "(referral sent)"
                Else
                    lbl_BP_Referred.Text = ""
                End If
                lbl_BP_Date.Text = dr_BP.Screening_Date.ToString("M/d/yy")
                lbl_BP_Notes.Text = CleanNotes(dr_BP.Notes)

                dt = dr_BP.Screening_Value
                lbl_BP_Measure.Text = "Values: " & dt
                lbl_BP_Concern.Text = SumryMsg(dr_BP.Screening_Type, dr_BP.Referred, dr_BP.Completed,
                                                 dr_BP.Under_Care, dr_BP.Screening_Measure, abnLevel > 0)
                dr_BP = Nothing
                ' Last block step; the layout action and optional flat-file write follow once all
                ' blocks are filled.
                lft += 0.85F
            End If
            '------------------------------------------------
            '----      until further notice ALWAYS allow Detail display
            '------------------------------------------------

            Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

            '-----------------------------------------------------------------
            ' above is the only valid use of the Layout ---
            '     leave this at statement end of section

            If ReportData.createFlatFile Then WriteFlatFile()

        Catch ex As Exception
            ' Any exception in a block ends formatting for this record and is passed, with the
            ' user-cancelled flag, to the shared error handler.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptScreenings:Detail_Format")
        End Try

    End Sub
#End Region

End Class
