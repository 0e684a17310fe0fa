' Formats the detail band of an ActiveReports report that prints one row per failed screening
' result. ReportStart caches the sub-report number, and Detail_Format then runs once per data row
' in dr. For each row it decides whether to print and fills the grade, teacher, student, gender,
' date, referral and notes boxes. Static locals in Detail_Format carry the previous row's student
' key and screening key between calls, so the repeat check relies on rows arriving grouped by
' student and screening. Option Compare Text makes plain string "=" comparisons case-insensitive,
' so a Result of "fail" counts as "Fail".
Option Compare Text
Imports NAV4_DBAcc
Public Class RptScrnFail
    ''' <summary>
    ''' Only the value 25 changes behavior: it turns on the skip of repeated screenings for the same
    ''' student in Detail_Format.
    ''' </summary>
    Private subrptno As Integer
    ''' <summary>
    ''' Runs before any Detail_Format call, so subrptno is set before the repeat check reads it.
    ''' </summary>
    Private Sub RptScrnFail_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
        With Me
            subrptno = ReportData.SubReportNo
        End With
    End Sub

    ''' <summary>
    ''' Called once per data row; it sets LayoutAction to either drop the row or print it, and
    ''' builds each text box from columns of dr.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Try
            ' With no current row it returns without setting LayoutAction.
            If dr Is Nothing Then Exit Sub
            Static Static_yr As Integer
            Static save_st_key As Integer
            Static save_srch As String
            Dim stuname As String
            Dim lname As String, fname As String, minit As String
            Dim StuNum As String, birthdate As DateTime, tstdate As DateTime, prelim As String
            Dim yst As Integer, Value As String, ht As Double, wt As Double
            Dim age As Integer, iLevel As Integer, tstScreen As Boolean
            Dim s As String, s1 As String, s2 As String, srch As String, key As Integer
            ' Static_yr is 0 only on the first call, so this block runs once per report instance.
            ' It takes the current year and steps back one when today's month is earlier than the
            ' month of SharedFns.Get_RecentStartDate (March against a September start gives last
            ' year). It seeds save_st_key with -1 so the first row cannot match as a repeat.
            If Static_yr = Nothing Then
                Static_yr = Today.Year
                If Today.Month < SharedFns.Get_RecentStartDate.Month Then Static_yr = Static_yr - 1
                save_st_key = -1
            End If
            ' A zero Student_Key leaves key at 0 and srch empty, and the row is never printed.
            If drInt(dr, "Student_Key") = 0 Then
                tstScreen = False
                srch = ""
            Else
                With Me
                    key = drInt(dr, "Student_Key")
                    ' Type and measure are joined by "|" with "+" removed, e.g. "Vision" and
                    ' "Near+" give "Vision|Near". This key drives the repeat check, the vision
                    ' near/far choice and the hearing tag.
                    srch = drStr(dr, "Screening_Type") & "|" & drStr(dr, "Screening_Measure").Replace("+", "")
                    'Dental, Acanthosis, Spinal and BP are not repeatable for a student in a
                    '   current screening cycle
                    If subrptno = 25 AndAlso save_st_key = key AndAlso save_srch = srch Then
                        tstScreen = False
                    Else
                        ' Only rows whose trimmed Result equals "Fail" are printed.
                        tstScreen = (drStr(dr, "Result").Trim = "Fail")
                    End If
                End With
            End If   'no student data??
            ' These are saved for every row, printed or not, so the next call compares against the
            ' immediately preceding row.
            save_st_key = key
            save_srch = srch
            If Not tstScreen Then
                ' NextRecord alone advances the data without moving the layout or printing, which
                ' drops the row from the report.
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                Exit Sub
            End If
            LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
            ' Skipped rows leave before this point, so this counter advances only for printed
            ' rows.
            CurrentRecord += 1
            yst = drShrt(dr, "Yr_Started_K")
            ' A zero start year is treated as unknown and leaves the grade blank.
            If yst = 0 Then
                s = ""
            Else
                yst = SharedFns.Calc_Grade(yst)        'sets yst to numeric value: 12 to -1
                s = SharedFns.Convert_Grade(yst)       'converts 12 to "09"
            End If
            txt_Grade.Text = s

            'Instr_Name format most often encountered so far in this report
            s = drStr(dr, "TLast_Name").Trim
            s1 = drStr(dr, "TFirst_Name").Trim
            s2 = drStr(dr, "TMiddle_Initial").Trim
            s = SharedFns.Bld_Name(s, s1, s2)
            txt_Teacher.Text = s


            'Name_ID_DOB field
            lname = drStr(dr, "Last_Name").Trim
            fname = drStr(dr, "First_Name").Trim
            minit = drStr(dr, "Middle_Initial").Trim
            stuname = SharedFns.Bld_Name(lname, fname, minit)
            StuNum = drStr(dr, "Student_ID").Trim
            ' A missing birth date comes back as 1/1/1900, and any date not after 1/3/1900 is
            ' treated as absent here and below.
            birthdate = drDat(dr, "Date_of_Birth", #1/1/1900#)
            ' The ID and birth date go on a second line when present, e.g. ID "123" with 3/5/2010
            ' gives the name, a line break, then "123, 3/5/10".
            If StuNum.Length > 0 AndAlso birthdate > #1/3/1900# Then
                s = stuname & RptStuf.CRLF & StuNum & ", " & birthdate.ToString("M/d/yy")
            ElseIf StuNum.Length > 0 Then
                s = stuname & RptStuf.CRLF & StuNum
            ElseIf birthdate > #1/3/1900# Then
                s = stuname & RptStuf.CRLF & birthdate.ToString("M/d/yy")
            Else
                s = stuname
            End If
            txt_StudentName.Text = s

            'gender
            txt_Gender.Text = drStr(dr, "Gender")

            'Screening date
            If drDat(dr, "Screening_Date") < #1/3/1900# Then
                s = ""
            Else
                s = drDat(dr, "Screening_Date").ToString("M/dd/yy")
            End If
            txt_ScrDate.Text = s

            'referred to
            If drBool(dr, "Referred") Then
                If drStr(dr, "Under_Care").Trim.Length = 0 Then
                    s = "Yes"
                Else
                    s = drStr(dr, "Under_Care").Trim
                End If
            Else
                s = "No"
            End If
            txt_Referred.Text = s

            'notes
            s = RemoveStarredText(drStr(dr, "Notes").Trim).Trim            '31-Aug-2011
            Value = drStr(dr, "Screening_Value").Trim
            ' "(ALL)" picks the tag from each row's own Screening_Type. Any other BodyText is used
            ' directly as the screening type and selects matching formatting for every row.
            Select Case ReportData.BodyText.ToUpper
                Case "(ALL)"
                    Select Case drStr(dr, "Screening_Type").ToUpper
                        Case "VISION"
                            Prelim = ""
                            'Value may contain color info after a ":" - otherwise Prelim="", not ""
                            VisionParse(Value, s2, s1, Prelim) 'Prelim will be color value if VP contained color
                            If s2.Length = 0 Then s2 = "N/A"
                            If s1.Length = 0 Then s1 = "N/A"
                            ' Value is reused to hold the upper-cased srch, whose ending decides
                            ' near or far.
                            Value = srch.Replace("+", "").Trim.ToUpper
                            ' E.g. srch "Vision|Near" with s1 "20/40" and s2 "20/30" gives
                            ' "N-20/40:20/30". A key ending in neither NEAR nor FAR gives "Color".
                            If Value.EndsWith("NEAR") Then
                                Value = "N-" & s1 & ":" & s2
                            ElseIf Value.EndsWith("FAR") Then
                                Value = "F-" & s1 & ":" & s2
                            Else
                                Value = "Color" 'fall back to Color
                            End If
                            ' Any color value from VisionParse is appended after another ":", and
                            ' the Condition column is appended unless it is blank or "None".
                            If Prelim.Trim.Length > 0 Then Value &= ":" & Prelim
                            Prelim = drStr(dr, "Condition").Trim
                            If Prelim.Length > 0 Then
                                If String.Compare(Prelim, "None", StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                                    Value &= ", " & Prelim
                                End If
                            End If
                            s = "[Vision(" & Value & ")] " & s
                        Case "HEARING"
                            ' The tag is the full Type|Measure key followed by "db".
                            s = "[" & srch & "db] " & s
                        Case "HT/WT"
                            ht = 0 : wt = 0
                            ' HtWtParse fills ht and wt from Value, and a zero in either marks
                            ' that part as missing in the text built below.
                            HtWtParse(Value, ht, wt)
                            s1 = drStr(dr, "Screening_Value").Trim
                            s2 = drStr(dr, "Gender")
                            ' Age is 0 without a usable birth date. Otherwise it runs to the
                            ' screening date, or to today when that date is absent.
                            If drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                                age = 0
                            Else
                                If drDat(dr, "Screening_Date") < #1/3/1900# Then
                                    tstdate = Today
                                Else
                                    tstdate = drDat(dr, "Screening_Date")
                                End If
                                age = SharedFns.Calc_Age(drDat(dr, "Date_of_Birth"), tstdate)
                            End If
                            ' The branches below read iLevel as a height code times 3 plus a
                            ' weight code. A result of 6 or more marks height "+", 3 to 5 marks
                            ' height "-", and remainder 1 or 2 marks weight "-" or "+".
                            iLevel = Is_Abnormal_Screening("Ht/Wt", s1, s2, age)
                            If Value.EndsWith(".") Then Value = Value.Substring(0, Value.Length - 1)
                            ' The ":" between height and weight becomes a quote mark plus flag.
                            ' E.g. "48:60" with iLevel 7 gives 48"+, 60, then "+" and " lbs." give
                            ' 48"+, 60+ lbs.
                            If ht = 0 Then
                                Value = Value.Replace(":", "0"", ")
                            ElseIf iLevel >= 6 Then
                                Value = Value.Replace(":", """+, ")
                            ElseIf iLevel >= 3 Then
                                Value = Value.Replace(":", """-, ")
                            Else
                                Value = Value.Replace(":", """, ")
                            End If
                            ' A zero weight appends "0" instead of a flag.
                            If wt = 0 Then
                                Value &= "0"   'add after ")]"
                            ElseIf (iLevel Mod 3) = 1 Then
                                Value &= "-"   'add before ")]"
                            ElseIf (iLevel Mod 3) = 2 Then
                                Value &= "+"   'add before ")]"
                            End If
                            Value &= " lbs."
                            s = "[Ht/Wt(" & Value & ")] " & s
                        Case "SPINAL"
                            ' Spinal shows the Result column, not Screening_Value.
                            Value = drStr(dr, "Result").Trim
                            If Value.Length = 0 Then
                                s = "[Spinal] " & s
                            Else
                                s = "[Spinal(" & Value & ")] " & s
                            End If
                        Case "ACANTHOSIS"
                            ' An empty or "0" value means not present, "P" means present, and any
                            ' other value is shown as a degree.
                            If Value.Trim.Length = 0 OrElse Value = "0" Then
                                Value = "AN not present"
                            ElseIf Value = "P" Then : Value = "AN present"
                            Else : Value = "Degree=" & Value
                            End If
                            If Value.Length = 0 Then
                                s = "[Acanthosis] " & s
                            Else
                                s = "[Acanthosis(" & Value & ")] " & s
                            End If
                        Case "BLOOD PRESS"
                            If Value.Length = 0 Then
                                s = "[Blood Pressure] " & s
                            Else
                                s = "[Blood Pressure(" & Value & ")] " & s
                            End If
                        Case "DENTAL"
                            Value = drStr(dr, "ExtraInfo").Trim
                            ' Bracketed items become lines, e.g. "[a][b]" gives "Observation: a",
                            ' a line break, then "Observation: b". The observations follow the
                            ' notes on a new line.
                            Value = Value.Replace("][", RptStuf.CRLF & "Observation: ").Replace("[", "Observation: ").Replace("]", "") ' DentalInfo
                            If Value.Length = 0 Then
                                s = "[Dental] " & s
                            Else
                                s = "[Dental] " & s & "; " & RptStuf.CRLF & Value
                            End If
                        Case Else
                            s = "[" & drStr(dr, "Screening_Type") & "] " & s
                    End Select
                ' This matches the "(ALL)" vision case except that the Color fallback clears
                ' prelim, so no color value is appended to "Color".
                Case "VISION"
                    prelim = ""
                    'Value may contain color info after a ":" - otherwise subVision="", not ""
                    VisionParse(Value, s2, s1, prelim) 'subVisionInfo will be color value if VP contained color
                    If s2.Length = 0 Then s2 = "N/A"
                    If s1.Length = 0 Then s1 = "N/A"
                    Value = srch.Replace("+", "").Trim.ToUpper
                    If Value.EndsWith("NEAR") Then
                        Value = "N-" & s1 & ":" & s2
                    ElseIf Value.EndsWith("FAR") Then
                        Value = "F-" & s1 & ":" & s2
                    Else
                        Value = "Color" 'fall back to Color
                        prelim = ""
                    End If
                    If prelim.Trim.Length > 0 Then Value &= ":" & prelim
                    prelim = drStr(dr, "Condition").Trim
                    If prelim.Length > 0 Then
                        If String.Compare(prelim, "None", StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                            Value &= ", " & prelim
                        End If
                    End If
                    s = "[Vision(" & Value & ")] " & s
                Case "HEARING"
                    s = "[" & srch & "db] " & s
                Case "HT/WT"
                    ht = 0 : wt = 0
                    HtWtParse(Value, ht, wt)
                    s1 = drStr(dr, "Screening_Value").Trim
                    s2 = drStr(dr, "Gender")
                    If drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                        age = 0
                    Else
                        If drDat(dr, "Screening_Date") < #1/3/1900# Then
                            tstdate = Today
                        Else
                            tstdate = drDat(dr, "Screening_Date")
                        End If
                        age = SharedFns.Calc_Age(drDat(dr, "Date_of_Birth"), tstdate)
                    End If
                    iLevel = Is_Abnormal_Screening("Ht/Wt", s1, s2, age)
                    If Value.EndsWith(".") Then Value = Value.Substring(0, Value.Length - 1)
                    If ht = 0 Then
                        Value = Value.Replace(":", "0"", ")
                    ElseIf iLevel >= 6 Then
                        Value = Value.Replace(":", """+, ")
                    ElseIf iLevel >= 3 Then
                        Value = Value.Replace(":", """-, ")
                    Else
                        Value = Value.Replace(":", """, ")
                    End If
                    If wt = 0 Then
                        Value &= "0"   'add after ")]"
                    ElseIf (iLevel Mod 3) = 1 Then
                        Value &= "-"   'add before ")]"
                    ElseIf (iLevel Mod 3) = 2 Then
                        Value &= "+"   'add before ")]"
                    End If
                    Value &= " lbs."
                    s = "[Ht/Wt(" & Value & ")] " & s
                Case "SPINAL"
                    Value = drStr(dr, "Result").Trim
                    If Value.Length = 0 Then
                        s = "[Spinal] " & s
                    Else
                        s = "[Spinal(" & Value & ")] " & s
                    End If
                Case "ACANTHOSIS"
                    If Value.Trim.Length = 0 OrElse Value = "0" Then
                        Value = "AN not present"
                    ElseIf Value = "P" Then : Value = "AN present"
                    Else : Value = "Degree=" & Value
                    End If
                    If Value.Length = 0 Then
                        s = "[Acanthosis] " & s
                    Else
                        s = "[Acanthosis(" & Value & ")] " & s
                    End If
                Case "BLOOD PRESS"
                    If Value.Length = 0 Then
                        s = "[Blood Pressure] " & s
                    Else
                        s = "[Blood Pressure(" & Value & ")] " & s
                    End If
                Case "DENTAL"
                    Value = drStr(dr, "ExtraInfo").Trim
                    Value = Value.Replace("][", RptStuf.CRLF & "Observation: ").Replace("[", "Observation: ").Replace("]", "") ' DentalInfo
                    If Value.Length = 0 Then
                        s = "[Dental] " & s
                    Else
                        s = "[Dental] " & s & "; " & RptStuf.CRLF & Value
                    End If
                Case Else
                    s = "[" & drStr(dr, "Screening_Type") & "] " & s
            End Select
            txt_Notes.Text = s

            ' Only printed failing rows reach this call, which passes the student key, the review
            ' type and the school number along with ReportData.
            Update_RevTbl(key, ReportData.ReviewType, drShrt(dr, "School_No"), ReportData)
        Catch ex As Exception
            ' Any error in formatting a row is handed to RptStuf.Err_Hndler with the cancel flag
            ' and a label naming this routine.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptScrnFail:Format")
        End Try
    End Sub


End Class
