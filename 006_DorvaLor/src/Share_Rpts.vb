' Shared helpers for report and form code: building folder paths, blanking the readable text in
' RTF markup, converting blood-sugar readings between text and integers, composing procedure
' descriptions, computing BMI, loading INI values, checking dates and times, computing elapsed
' minutes, adjusting SQL DISTINCT/ORDER BY text, matching brackets, reading a leading number and
' formatting numbered text lists. Most functions stand alone. BloodSugar2Number and
' BloodSugar2Text use the same encoding. BuildProcDescrip calls InitAllUsers before it reads
' All_Users, and DistinctWithSort reads RptStuf.sqlVersionNo. Option Compare Text makes every =
' and < string comparison in the module case-insensitive, though IndexOf and Replace calls are
' still case-sensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows.Forms
Imports NAV4_DBAcc

Partial Public Module Share_Rpts
    ''' <summary>
    ''' Puts subDirName between the folder and the file name that SharedFns.Split_PthFn returns. For
    ''' example, if the split gives "C:\Rpts" and "a.txt" and subDirName is "Old", the result is
    ''' "C:\Rpts\Old\a.txt".
    ''' </summary>
    Public Function AddSubDir(ByVal origPath As String, ByVal subDirName As String) As String
        Dim pFolder As String = origPath
        Dim pth As String, fn As String
        pth = ""
        fn = ""
        ' A blank or all-space subdirectory name returns the path unchanged. A non-blank name is
        ' inserted untrimmed.
        If subDirName.Trim.Length = 0 Then Return pFolder

        Call SharedFns.Split_PthFn(origPath, pth, fn)
        ' Adds the separator only when it is missing, so a folder part that already ends in a
        ' backslash does not get a double backslash.
        If Not pth.EndsWith("\") Then pth &= "\"
        pFolder = pth & subDirName & "\" & fn

        AddSubDir = pFolder
    End Function

    ''' <summary>
    ''' Keeps braces, spaces and RTF control words, and turns every other character into a space. A
    ''' backslash starts a control word, and a brace or a space ends it. Example: "{\b Hi}" becomes
    ''' "{\b   }" in the loop and "{  }" after the replacements below. Line breaks outside control
    ''' words also become spaces.
    ''' </summary>
    Public Function blankRTFText(ByVal inpStr As String) As String
        Dim strb As String = "", chrs As String = ""
        Dim isrtf As Boolean = False

        For i As Integer = 0 To inpStr.Length - 1
            chrs = inpStr.Substring(i, 1)
            Select Case chrs
                Case "{", "}"
                    isrtf = False
                Case "\"
                    isrtf = True
                Case " "
                    isrtf = False
                Case Else
                    If Not isrtf Then chrs = " "
            End Select
            strb &= chrs
        Next i

        ' Removes the bold control word that remains after blanking: an embedded "\b\" collapses
        ' to "\", and "\b " is dropped.
        strb = strb.Replace("\b\", "\").Replace("\b ", "")
        blankRTFText = strb
    End Function

    ''' <summary>
    ''' Encodes a reading as an integer. "LO" gives -9999 and "HI" gives 9999. A "+" anywhere adds
    ''' 1000, and a "-" anywhere makes the value negative. Empty or unparsable input gives 0.
    ''' Example: "250 +" becomes "250+", then 250, then 1250.
    ''' </summary>
    Public Function BloodSugar2Number(ByVal inpStr As String) As Integer
        Dim bs As Integer, plusAdd As Integer = 0

        inpStr = inpStr.Replace(" ", "").ToUpper()
        If inpStr.Length = 0 Then Return 0
        Select Case inpStr
            Case "LO" : Return -9999
            Case "HI" : Return 9999
        End Select

        ' The markers can sit anywhere in the text. Each is removed before parsing, and "-" is
        ' moved to the front so that "80-" parses as -80.
        If inpStr.Contains("+") Then
            inpStr = inpStr.Replace("+", "")
            plusAdd = 1000
        ElseIf inpStr.Contains("-") Then
            inpStr = "-" & inpStr.Replace("-", "")
        End If

        ' -999999 is the value passed to ParseInt for a failed parse, and here it maps to 0, the
        ' same as empty input.
        bs = SharedFns.ParseInt(inpStr, -999999)
        If bs = -999999 Then
            Return 0
        Else
            Return bs + plusAdd
        End If
    End Function

    ''' <summary>
    ''' Inverse of BloodSugar2Number. 0 gives empty text, the ±9999 limits give "HI"/"LO", and
    ''' negatives are shown as their magnitude followed by "-".
    ''' </summary>
    Public Function BloodSugar2Text(ByVal inpNum As Integer) As String
        If inpNum = 0 Then Return ""
        If inpNum >= 9999 Then Return "HI"
        If inpNum <= -9999 Then Return "LO"
        ' Values above 999 carry the "+" flag. Only the value Mod 1000 is printed, so 1250 becomes
        ' "250+".
        If inpNum > 999 Then Return (inpNum Mod 1000).ToString("###") & "+"
        If inpNum < 0 Then Return Math.Abs(inpNum).ToString("###") & "-"
        Return inpNum.ToString("###")
    End Function

    ''' <summary>
    ''' Same as the two-argument form, with the procedure-name line included.
    ''' </summary>
    Public Function BuildProcDescrip(ByRef proc As Procedure) As String
        Return BuildProcDescrip(proc, True)
    End Function
    ''' <summary>
    ''' Builds a multi-line (CRLF) text description. It starts with common fields that are always
    ''' shown, adds optional fields only when they are non-empty, and then appends a block specific
    ''' to Proc_No. Proc_No values with no Case get only the common part. proc is only read.
    ''' </summary>
    Public Function BuildProcDescrip(ByRef proc As Procedure, ByVal withName As Boolean) As String
        Dim desc As String = ""

        ' Runs before any All_Users.Find_Rec_Anywhere lookup below.
        InitAllUsers()
        With proc
            If withName Then
                desc = "Procedure: " & SharedFns.Get_Proc_Name(.Proc_No) & CRLF
            Else
                desc = ""
            End If
            ' 2359 means no admin time was set.
            If .Time_Of_Day = 2359 Then
                desc &= "Admin time: [not specified]"
            Else
                desc &= "Admin time: " & SharedFns.FmtTime(.Time_Of_Day)
            End If
            desc &= CRLF & "Dates:"
            ' Dates on or before the early-1900 cutoff are treated as unset. They are left out,
            ' which leaves only the " - " separator.
            If .FromDate > #1/3/1900# Then desc &= " " & .FromDate.ToString("MM/dd/yy")
            desc &= " - "
            If .ToDate > #1/3/1900# Then desc &= .ToDate.ToString("MM/dd/yy")

            If .Frequency.Length > 0 Then
                ' Under Option Compare Text this marker matches in any letter case and is shown as
                ' not specified.
                If .Frequency = "prn-xyz" Then
                    desc &= CRLF & "Frequency: [not specified]"
                Else
                    desc &= CRLF & "Frequency: " & .Frequency
                End If
            End If
            If .Notes.Length > 0 Then desc &= CRLF & "Notes/Instructions: " & RemoveStarredText(.Notes).Trim
            If .Primary_Performer.Length > 0 Then
                ' The performer field holds a key that is looked up in All_Users and shown as that
                ' user's User_Name.
                desc &= CRLF & "Primary performer: " & All_Users.Find_Rec_Anywhere(-1, .Primary_Performer).User_Name
            End If
            If .Backup_Performer.Length > 0 Then
                desc &= CRLF & "Backup performer: " & All_Users.Find_Rec_Anywhere(-1, .Backup_Performer).User_Name
            End If
            If .Location.Length > 0 Then desc &= CRLF & "Location: " & .Location
            If .Supplies_Location.Length > 0 Then desc &= CRLF & "Supplies location: " & .Supplies_Location
            If .SelfCare.Length > 0 Then desc &= CRLF & "Self-care ability: " & .SelfCare
            desc &= CRLF & "Parent Permission on file: " & If(.Parent_PermOnFile = True, "Yes", "No")
            desc &= CRLF & "Medical Orders on file: " & If(.Med_OrdersOnFile = True, "Yes", "No")
            desc &= CRLF & "Latex Allergy: " & If(.Latex_Allergy = True, "Yes", "No")
            desc &= CRLF & "SHARS Reimbursable: " & If(.SHARS_Reimb = True, "Yes", "No")

            ' The meaning of the generic TextFld/BoolFld fields depends on the procedure number.
            ' Each Case labels them for its own procedure.
            Select Case .Proc_No
                Case 1      'suctioning
                    desc &= CRLF
                    desc &= CRLF & "Suctioning type: " & .TextFld1
                    desc &= CRLF & "Catheter size: " & .TextFld2
                    desc &= CRLF & "Tracheostomy type: " & .TextFld5
                    desc &= CRLF & "Saline installation: " & If(.BoolFld1 = True, "Yes", "No")
                    desc &= CRLF & "Supplemental oxygen during suctioning: " & If(.BoolFld2 = True, "Yes", "No")
                    desc &= CRLF & "Reinsert tube as needed: " & If(.BoolFld3 = True, "Yes", "No")
                case 3      'tube feeding
                    desc &= CRLF
                    ' A value with exactly one "[" is a single bracketed choice, so its brackets
                    ' are removed ("[G-tube]" becomes "G-tube"). A value such as "[A][B]" is shown
                    ' as stored.
                    desc &= CRLF & "Tube type: " & IIf(Count_Chars(.TextFld1, "[") = 1, .TextFld1.Replace("[", "").Replace("]", ""), .TextFld1)
                    desc &= CRLF & "Feeding method: " & .TextFld2
                    desc &= CRLF & "Feeding solution: " & .TextFld7
                    desc &= CRLF & "Solution quantity: " & .TextFld3
                    desc &= CRLF & "Duration: " & .TextFld4
                    desc &= CRLF & "Post-feeding flush: " & .TextFld5
                    desc &= CRLF & "Flush quantity: " & .TextFld6
                    desc &= CRLF & "Reinsert tube as needed: " & If(.BoolFld1 = True, "Yes", "No")
                case 4      'stomia care
                    desc &= CRLF
                    desc &= CRLF & "Care type: " & IIf(Count_Chars(.TextFld1, "[") = 1, .TextFld1.Replace("[", "").Replace("]", ""), .TextFld1)
                    desc &= CRLF & "Ostomy type: " & .TextFld2
                case 5      'oxygen
                    desc &= CRLF
                    desc &= CRLF & "Oxygen type: " & .TextFld2
                    desc &= CRLF & "Percent oxygen: " & .TextFld3
                    desc &= CRLF & "Flow rate: " & .TextFld4
                    desc &= CRLF & "Humidified: " & If(.BoolFld1 = True, "Yes", "No")
                    desc &= CRLF & "Delivery type: " & .TextFld5
                case 6      'pulse oximetry
                    desc &= CRLF
                    desc &= CRLF & "If below %, call: " & IIf(Count_Chars(.TextFld1, "[") = 1, .TextFld1.Replace("[", "").Replace("]", ""), .TextFld1)
                    desc &= CRLF & "Phone: " & .TextFld2
                    desc &= CRLF & "Saturation level less than " & .TextFld3 & "%"
                case 7      'catheterization
                    desc &= CRLF
                    desc &= CRLF & "Catheterization type: " & IIf(Count_Chars(.TextFld1, "[") = 1, .TextFld1.Replace("[", "").Replace("]", ""), .TextFld1)
                    desc &= CRLF & "Catheter size: " & .TextFld2
                    desc &= CRLF & "Preferred position: " & .TextFld5
                    desc &= CRLF & "Record output: " & If(.BoolFld1 = True, "Yes", "No")
                case 9      'blood glucose monitoring
                    desc &= CRLF
                    desc &= CRLF & "Provided by: " & .TextFld1
                    desc &= CRLF & "Snack optional: " & If(.BoolFld1 = True, "Yes", "No")
                    desc &= CRLF & "Insulin coverage/correction: " & If(.BoolFld2 = True, "Yes", "No")
                    desc &= CRLF & "Carbohydrate content (grams): " & .TextFld2
                    desc &= CRLF & "Do not give if glucometer reading is above: " & .TextFld3
                case 10     'glucometer/diabetes care
                    desc &= CRLF
                    desc &= CRLF & "Preferred testing site: " & .TextFld6
                    desc &= CRLF & "Interventions: " & IIf(Count_Chars(.TextFld7, "[") = 1, .TextFld7.Replace("[", "").Replace("]", ""), .TextFld7)
                    desc &= CRLF & "Sliding scale w/ insulin coverage: " & If(.BoolFld1 = True, "Yes", "No")
                    desc &= CRLF & "Target range: " & .TextFld2 & " to " & .TextFld3
                    desc &= CRLF & "Give glucagon for blood glucose below: " & .TextFld4
                    desc &= CRLF & "Check ketones for blood glucose above: " & .TextFld5
                    desc &= CRLF & "Glucometer brand/model: " & .TextFld1
                case 11     'blood pressure, manual
                    desc &= CRLF
                    ' Here all brackets are stripped, whatever their count.
                    desc &= CRLF & "Cuff size: " & .TextFld1.Replace("[", "").Replace("]", "")
                    desc &= CRLF & "Blood Pressure site: " & .TextFld2
                    desc &= CRLF & "Preferred position: " & .TextFld5
                case 12     'bathing
                    desc &= CRLF
                    desc &= CRLF & "Technique: " & IIf(Count_Chars(.TextFld1, "[") = 1, .TextFld1.Replace("[", "").Replace("]", ""), .TextFld1)
                    desc &= CRLF & "Cleansing solution: " & .TextFld2
                    desc &= CRLF & "Medication applied: " & .TextFld5
                    desc &= CRLF & "Communicable condition precaution: " & If(.BoolFld1 = True, "Yes", "No")
                case 13     'oral hygiene
                    desc &= CRLF
                    desc &= CRLF & "Supplies: " & .TextFld1
                    desc &= CRLF & "Supervision required: " & If(.BoolFld1 = True, "Yes", "No")
                case 14     'monitoring
                    desc &= CRLF
                    desc &= CRLF & "Monitoring type: " & .TextFld1
                    desc &= CRLF & "Physician: " & .TextFld2
                    desc &= CRLF & "Phone #: " & .TextFld3
                case 15     'seizure
                    desc &= CRLF
                    desc &= CRLF & "Seizure type: " & .TextFld1
                    desc &= CRLF & "For seizure times > " & .TextFld2 & " mins."
                    desc &= CRLF & "Call: " & .TextFld3
                    desc &= CRLF & "Phone #: " & .TextFld4
                    desc &= CRLF & "Vagus nerve stimulation: " & If(.BoolFld1 = True, "Yes", "No")
                    desc &= CRLF & "Emergency med administration: " & If(.BoolFld2 = True, "Yes", "No")
                    desc &= CRLF & "Medication: " & .TextFld5
                case 16     'optokinetic patching
                    desc &= CRLF
                    desc &= CRLF & "Eye: " & .TextFld2
                    desc &= CRLF & "Patch: " & .TextFld5
                case 17     'atropine
                    desc &= CRLF
                    desc &= CRLF & "Medication: " & .TextFld2
                    desc &= CRLF & "Patch: " & .TextFld5
                Case 20     'convulsion response
                    desc &= CRLF
                    desc &= CRLF & "Response medication: " & .TextFld3
                    desc &= CRLF & "Response medication: " & .TextFld4
                    desc &= CRLF & "Physician: " & .TextFld1
                    desc &= CRLF & "Phone #: " & .TextFld2
                    desc &= CRLF & "In AM: " & If(.BoolFld1 = True, "Yes", "No")
                    desc &= CRLF & "Before activity/PE: " & If(.BoolFld2 = True, "Yes", "No")
                Case 22     'ketone testing
                    desc &= CRLF
                    If .TextFld3.Trim().length > 0 Then desc &= CRLF & "Test if glucometer reading over " & .TextFld3 & " mg/dL."
                    desc &= CRLF & "Test if injury/illness, nausea/vomiting: " & If(.BoolFld1 = True, "Yes", "No")
                    If .TextFld2.Trim().length > 0 Then
                        desc &= CRLF & "Type: " & .TextFld2
                        ' Each "][" becomes a line break before the remaining brackets are
                        ' removed, so "[A][B]" prints A and B on separate lines.
                        desc &= CRLF & "Interventions: " & .TextFld1.Replace("][", CRLF).Replace("[", "").Replace("]", "")
                    End If
                Case 23     'catheter flushing
                    desc &= CRLF
                    desc &= CRLF & "Tube type: " & IIf(Count_Chars(.TextFld1, "[") = 1, .TextFld1.Replace("[", "").Replace("]", ""), .TextFld1)
                    desc &= CRLF & "Flush type: " & .TextFld5
                    desc &= CRLF & "Flush amount: " & .TextFld6


            End Select
        End With

        Return desc
    End Function

    ''' <summary>
    ''' Takes height in inches and weight in pounds, and converts them to metres and kilograms
    ''' before computing kg/m². Either value below 24 returns 0. Example: 70 in and 154 lb give
    ''' about 69.85 kg / 3.161 m², which is about 22.1.
    ''' </summary>
    Public Function Calc_BMI(ByVal ht As Double, ByVal wt As Double) As Double
        If ht < 24 Or wt < 24 Then Return 0
        Return (wt / 2.2046) / ((ht / 39.37) ^ 2)
    End Function

    ''' <summary>
    ''' Reads an INI section through Ini_Data.Get_INI and copies each entry's Key_Value into col in
    ''' enumeration order. It returns the count that Get_INI reported.
    ''' </summary>
    Public Function col_Load_from_INI(ByVal dbtyp As Short, ByRef col As Collection(Of String), ByVal Section As String) As Integer
        Dim items As Integer, strb As String
        Dim ini As New Ini_Data, inidat As IniDatum

        items = ini.Get_INI(dbtyp, Section)

        ' col is always replaced, even when nothing is loaded, so the caller's earlier collection
        ' is dropped and an empty one is returned.
        col = New Collection(Of String)
        If items > 0 Then
            For Each inidat In ini
                strb = inidat.Key_Value
                col.Add(strb)
            Next inidat
        End If
        Return items
    End Function

    ''' <summary>
    ''' Counts the single-character positions equal to chrctr. Under Option Compare Text "A" also
    ''' counts "a". A chrctr longer than one character never matches and gives 0.
    ''' </summary>
    Public Function Count_Chars(ByVal txt As String, ByVal chrctr As String) As Integer
        Dim cnt As Integer = 0
        For i As Integer = 0 To txt.Length - 1
            If txt.Substring(i, 1) = chrctr Then cnt += 1
        Next i
        Return cnt
    End Function


    ''' <summary>
    ''' The default background is the system Window colour, and CtrlBackgroundHiLight sets the
    ''' system Info colour.
    ''' </summary>
    Public Sub CtrlBackgroundDflt(ByRef cntrl As Control)
        cntrl.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Public Sub CtrlBackgroundHiLight(ByRef cntrl As Control)
        cntrl.BackColor = System.Drawing.SystemColors.Info
    End Sub

    ''' <summary>flgs of Date_Chk: an odd value checks a date, an even one a time.</summary>
    Public Enum Enum_Date_Time_Type As Short
        dt_wDOW = 1
        tm_wAMPM = 2
    End Enum

    Public Function Date_Chk(ByRef txt As String) As Boolean
        Return Date_Chk(txt, 1, "")
    End Function

    Public Function Date_Chk(ByRef txt As String, ByVal flgs As Short) As Boolean
        Return Date_Chk(txt, flgs, "")
    End Function

    ''' <summary>
    ''' Validates txt as a date (odd flgs) or a time (even flgs), and returns True only if IsDate
    ''' accepts the normalized text. txt is ByRef: it is always trimmed, a time is reformatted, and
    ''' when fmt is given it is rewritten in that format. Empty input is accepted only when flgs is
    ''' a multiple of 3, for example 3 for dates and 6 for times.
    ''' </summary>
    Public Function Date_Chk(ByRef txt As String, ByVal flgs As Short, ByVal fmt As String) As Boolean
        Dim dum As String, dts() As String
        Dim chkd As Boolean, y2k As Boolean = False, ok As Boolean = False

        txt = txt.Trim()
        If txt.Length = 0 Then
            ' Accepted empty input becomes a placeholder: "00:00" for a time and "1/1/1900" for a
            ' date.
            If (flgs Mod 3) = 0 Then
                If flgs Mod 2 = 0 Then
                    txt = "00:00"
                Else
                    txt = "1/1/1900"
                End If
                dum = txt
            Else
                Return ok
            End If
        ElseIf (flgs Mod 2) = 0 Then
            Dim tim As Integer
            ' FmtTime returns 0 for unreadable input. A 0 result from text that contains ":"
            ' counts as a failure, while other input is reformatted from the number.
            tim = SharedFns.FmtTime(txt)
            If tim = 0 AndAlso txt.Contains(":") Then
                Return ok
            Else
                txt = SharedFns.FmtTime(tim)
            End If
            ' The dummy date prefix lets IsDate parse the time. It also means the slash split
            ' below finds three parts, the last being "1 hh:mm".
            dum = "2000/1/1 " & txt
        Else
            dum = txt
        End If

        ' Digit-only input is given slashes by its length: 8 becomes mm/dd/yyyy, 6 becomes
        ' mm/dd/yy, 5 becomes m/dd/yy and 4 becomes m/d/yy. Other lengths go to IsDate as they
        ' are. For a two-digit year, y2k is set when fmt asks for yyyy.
        If IsNumeric(dum) Then
            Select Case dum.Length
                Case 8 'eight digit Y2K compliant
                    dum = dum.Substring(0, 2) & "/" & dum.Substring(2, 2) & "/" & dum.Substring(4, 4)
                Case 6 'six digit, assume m/d/yy
                    y2k = fmt.ToLower.Contains("yyyy")
                    dum = dum.Substring(0, 2) & "/" & dum.Substring(2, 2) & "/" & dum.Substring(4, 2)
                Case 5 'five digit, assume m/dd/yy
                    y2k = fmt.ToLower.Contains("yyyy")
                    dum = dum.Substring(0, 1) & "/" & dum.Substring(1, 2) & "/" & dum.Substring(3, 2)
                Case 4
                    y2k = fmt.ToLower.Contains("yyyy")
                    dum = dum.Substring(0, 1) & "/" & dum.Substring(1, 1) & "/" & dum.Substring(2, 2)
            End Select

            If Not IsDate(dum) Then Return ok
            ok = True
            If fmt.Length > 0 Then txt = CDate(dum).ToString(fmt)
        Else
            chkd = False
            ' A date with separators needs exactly three parts, and for a date the last part must
            ' have 2 or 4 digits.
            If dum.Contains("/") Then
                dts = dum.Split("/"c)
                chkd = (dts.GetUpperBound(0) = 2)
                If chkd Then
                    ' An even flgs skips the year-length test, because in the time case the last
                    ' part is "1 hh:mm".
                    chkd = (dts(2).Length = 2 OrElse dts(2).Length = 4 OrElse (flgs Mod 2) = 0)
                    y2k = (dts(2).Length = 2 AndAlso fmt.ToLower.Contains("yyyy") AndAlso ((flgs Mod 2) <> 0))
                End If
            ElseIf dum.Contains("-") Then
                dts = dum.Split("-"c)
                chkd = (dts.GetUpperBound(0) = 2)
                If chkd Then
                    chkd = (dts(2).Length = 2 OrElse dts(2).Length = 4 OrElse (flgs Mod 2) = 0)
                    y2k = (dts(2).Length = 2 AndAlso fmt.ToLower.Contains("yyyy") AndAlso ((flgs Mod 2) <> 0))
                End If
            Else
                ' Text with no slash or dash is left entirely to IsDate.
                chkd = True
            End If

            If Not chkd OrElse Not IsDate(dum) Then Return ok
            ok = True
            If fmt.Length > 0 Then txt = CDate(dum).ToString(fmt)
        End If

        If ok Then
            ' When a two-digit year was expanded to 19xx in the output, xx below "50" is moved to
            ' 20xx. The string comparison is safe here because both sides are two digits.
            If y2k Then
                Dim i As Integer
                i = fmt.ToLower.IndexOf("yyyy")
                If i >= 0 Then
                    If txt.Substring(i + 2, 2) < "50" Then
                        If txt.Substring(i, 2) = "19" Then txt = txt.Substring(0, i) & "20" & txt.Substring(i + 2)
                    End If
                End If
            End If
        End If
        Return ok
    End Function

    ''' <summary>
    ''' Blocks the calling thread for secs seconds, with the milliseconds rounded by CInt. It
    ''' returns the measured elapsed seconds, which can be slightly more than requested: 0.5 sleeps
    ''' 500 ms and returns about 0.5.
    ''' </summary>
    Public Function Delay(ByRef secs As Double) As Double
        Dim stimer As DateTime = Date.Now
        stimer = Date.Now
        Threading.Thread.Sleep(CInt(secs * 1000))
        Return Date.Now.Subtract(stimer).TotalMilliseconds * 0.001 'elapsed time (short)
    End Function

    ''' <summary>
    ''' Counts the "N" marks (lower-case "n" too, under Option Compare Text) and passes when the
    ''' count is below lim. "YNYN" with lim 2 fails, and lim 0 never passes.
    ''' </summary>
    Public Function Did_Pass(ByVal txt As String, ByVal lim As Integer) As Boolean
        'count failures < lim
        Dim cnt As Integer = 0
        For i As Integer = 0 To txt.Length - 1
            If "N" = txt.Substring(i, 1) Then cnt += 1
        Next
        Return (cnt < lim)
    End Function


    'A suite of functions to handle "SELECT DISTINCT xxxxx ... ORDER BY" statements
    '   the basic design flaw being the ORDER BY MUST use the same name (exactly) that
    '   was used after SELECT DISTINCT.  In effect, from the standpoint of the underlying
    '   table the order by column must be present if we are to sort it, even still if it
    '   is not one of the DISTINCT columns.

    'This function will parse the "SELECT DISTINCT" and "ORDER BY" lists to add any names
    '   which are present in the "ORDER BY" but not in the "SELECT DISTINCT".  This must
    '   also work with SqlServer 2000 which cannot order by columns not part of the
    '   "SELECT DISTINCT".

    Public Function DistinctWithSort(ByVal Slct As String, ByVal ordr As String) As String
        ' Example on a version of 9 or more: Slct "Select Distinct A, B From T" with ordr "C, A"
        ' gives "Select Distinct A, B, C From T". Below version 9 it gives "Select A, B, C From
        ' T". The keyword searches are case-sensitive IndexOf calls, so only " Distinct " and "
        ' From " in that casing are found.
        Dim strb As String, col As String, ncols As String, cols As String

        strb = Slct
        Try
            ' With no " From ", the column list runs to the end of the text.
            Dim indDist As Integer = strb.IndexOf(" Distinct "), indFrom As Integer = strb.IndexOf(" From ")
            If indFrom = -1 Then indFrom = strb.Length
            If indDist = -1 Then
                cols = strb.Substring(0, indFrom).Trim
            Else
                ' The slice starts just after "Distinct" and ends at the space before "From". Trim
                ' removes the surrounding spaces.
                cols = strb.Substring(indDist + 9, indFrom - indDist - 8).Trim
            End If

            ' Below version 9 the DISTINCT keyword is removed, so ORDER BY can use any column.
            If RptStuf.sqlVersionNo < 9 AndAlso indDist > -1 Then strb = strb.Substring(0, indDist) & strb.Substring(indDist + 9)

            ' With no ORDER BY list, DISTINCT is removed on either version and no columns are
            ' added. If there is no Distinct on version 9 or later, the Substring throws and the
            ' Catch returns the text unchanged.
            If ordr.Length = 0 Then
                If RptStuf.sqlVersionNo >= 9 Then strb = strb.Substring(0, indDist) & strb.Substring(indDist + 9)
                Return strb
            End If

            ' Both lists are split by Get_ColumnList and compared trimmed and upper-cased. An
            ' ORDER BY item is appended, as written, only when no DISTINCT column matches it.
            Dim colDist As List(Of String) = Get_ColumnList(cols)
            Dim colOrdr As List(Of String) = Get_ColumnList(ordr)
            Dim lastInd As Integer

            ncols = ""
            For i As Integer = 0 To colOrdr.Count - 1
                col = colOrdr.Item(i).Trim.ToUpper
                If col.Length = 0 Then Continue For
                ' indFrom is reused as the inner loop counter. Ending at colDist.Count means no
                ' match was found.
                For indFrom = 0 To colDist.Count - 1
                    If col = colDist.Item(indFrom).Trim.ToUpper Then Exit For
                Next indFrom
                If indFrom >= colDist.Count Then
                    ncols &= ", " & colOrdr.Item(i)
                End If
            Next

            ' Inserts the extra columns right after the first occurrence of the original column
            ' list. lastInd works out so that the tail starts at indDist + cols.Length.
            If ncols.Length > 0 Then
                indDist = strb.IndexOf(cols)
                lastInd = strb.Length - indDist - cols.Length + 1
                strb = strb.Substring(0, indDist) & cols & ncols & strb.Substring(strb.Length - lastInd + 1)
            End If

        Catch ex As Exception
        End Try

        ' Any exception above is swallowed, and strb is returned with whatever changes had already
        ' been made.
        Return strb
    End Function


    ''' <summary>
    ''' Returns the minutes between two hhmm times and repairs them ByRef. A value of 0 or less, or
    ''' above 2400, is missing. A missing time is taken as 5 minutes before or after the other one,
    ''' both missing gives 0, and reversed times are swapped.
    ''' </summary>
    Public Function Elapsed_Time(ByRef timin As Integer, ByRef timout As Integer) As Integer
        'Calulates elapsed time between in and out times (hhmm)
        Dim elap As Integer, inmin As Integer

        ' With the in-time missing, an out-time of 1–4 is returned as minutes after midnight, with
        ' timin set to 0.
        If timin <= 0 OrElse timin > 2400 Then
            If timout <= 0 OrElse timout > 2400 Then
                timin = 0 : timout = 0 : Return 0
            ElseIf timout < 5 Then
                timin = 0 : Return timout
            Else
                ' Example: timout 1002 is 602 minutes, minus 5 is 597, so timin becomes 957 and
                ' the result is 5.
                elap = 5 'assume 5 mins
                inmin = ((timout \ 100) * 60) + (timout Mod 100) - 5
                timin = ((inmin \ 60) * 100) + (inmin Mod 60)
            End If
        ElseIf timout <= 0 OrElse timout > 2400 Then
            ' An in-time after 2355 cannot get 5 minutes added, so timout is clamped to 2400. For
            ' example, 2358 gives 1440 − 1438 = 2.
            If timin > 2355 Then
                timout = 2400 : Return 1440 - (((timin \ 100) * 60) + (timin Mod 100))
            Else
                elap = 5 'assume 5 mins
                inmin = ((timin \ 100) * 60) + (timin Mod 100) + 5
                timout = ((inmin \ 60) * 100) + (inmin Mod 60)
            End If
        Else
            ' Swapping writes back to the caller, so after the call timin is never later than
            ' timout.
            If timin > timout Then
                elap = timin : timin = timout : timout = elap
            End If

            inmin = ((timin \ 100) * 60) + (timin Mod 100)
            elap = ((timout \ 100) * 60) + (timout Mod 100) - inmin
        End If
        Return elap
    End Function

    ''' <summary>
    ''' Defaults to a single-quote text delimiter and the "()" pair.
    ''' </summary>
    Public Function FindClosingParen(ByVal srcTxt As String, ByVal parenLoc As Integer) As Integer
        Return FindClosingParen(srcTxt, parenLoc, "'", "()")
    End Function
    Public Function FindClosingParen(ByVal srcTxt As String, ByVal parenLoc As Integer,
                                     ByVal txtDelim As String) As Integer
        Return FindClosingParen(srcTxt, parenLoc, txtDelim, "()")
    End Function
    ''' <summary>
    ''' Returns the index of the closer that matches the opener at parenLoc, or -1 when none
    ''' matches. It returns -1 as well when parenLoc is out of range, is the last character, or does
    ''' not hold the opener. Example: "(a(b)c)" from 0 gives 6.
    ''' </summary>
    Public Function FindClosingParen(ByVal srcTxt As String, ByVal parenLoc As Integer,
                                     ByVal txtDelim As String, ByVal srchPair As String) As Integer
        Dim i As Integer, parenLevel As Integer
        Dim parenBeg As String, parenEnd As String
        Dim inTxt As Boolean, tmp As String
        Dim closingParen As Integer = -1

        ' An empty pair means "()". One character sets only the opener, which keeps ")" as the
        ' closer. Longer pairs use their first two characters.
        Select Case srchPair.Length
            Case 0
                parenBeg = "(" : parenEnd = ")"
            Case 1
                parenBeg = srchPair : parenEnd = ")"
            Case Else
                parenBeg = srchPair.Substring(0, 1)
                parenEnd = srchPair.Substring(1, 1)
        End Select

        If txtDelim.Length = 0 Then
            txtDelim = "'"
        ElseIf txtDelim.Length > 1 Then
            txtDelim = txtDelim.Substring(0, 1)
        End If
        inTxt = False

        ' The opener must have at least one character after it, hence the test against Length - 1.
        If parenLoc > -1 And parenLoc < (srcTxt.Length - 1) AndAlso
            srcTxt.Substring(parenLoc, 1) = parenBeg Then

            parenLevel = 0
            For i = parenLoc + 1 To srcTxt.Length - 1
                tmp = srcTxt.Substring(i, 1)
                ' Each delimiter toggles quoted mode. Openers and closers inside quotes are
                ' ignored, so "(')')" from 0 gives 4.
                If tmp = txtDelim Then
                    inTxt = Not inTxt
                ElseIf tmp = parenEnd Then
                    If Not inTxt Then
                        If parenLevel = 0 Then
                            closingParen = i
                            Exit For
                        Else
                            parenLevel -= 1
                        End If
                    End If
                ElseIf tmp = parenBeg AndAlso Not inTxt Then
                    parenLevel += 1
                End If
            Next i
        End If
        Return closingParen
    End Function

    ''' <summary>
    ''' Reads the leading space-delimited token as a number, returning NaN for empty or non-numeric
    ''' text. S is ByRef: it is trimmed, and after a success it is cut to what followed the number.
    ''' Because each call trims first, repeated calls read "12 5.5 x" as 12 and then 5.5.
    ''' </summary>
    Public Function first_num(ByRef S As String) As Double
        Dim numstr As String, x As Integer
        S = S.Trim()
        If S.Length = 0 Then Return Double.NaN

        ' With no space, the whole string is the token.
        x = S.IndexOf(" ")
        If x = -1 Then x = S.Length
        numstr = SharedFns.MaxLength(S, x)
        ' On failure S stays trimmed and keeps the token. On success the numeric string is
        ' converted to Double when it is returned.
        If IsNumeric(numstr) Then
            S = S.Substring(x).TrimStart("")
            Return numstr
        Else
            Return Double.NaN
        End If
    End Function

    ''' <summary>
    ''' Joins the texts with CRLF in ascending order of Number, optionally prefixed "[n]". For each
    ''' number only the first matching entry in list order is used. Example: (2,"B"), (1,"A"),
    ''' (3,"a") with numbers shown gives "[1]A", "[2]B", "[3]a".
    ''' </summary>
    Public Function fmt_TN_Lst(ByRef tnl As List(Of TxtNum), ByVal showNums As Boolean) As String
        Dim strb As String = "", lowNo As Integer, highNo As Integer
        If tnl.Count = 0 Then Return strb

        ' lowNo ends up holding the smallest Number and highNo the largest, so the loop below walks the
        ' numbers in ascending order.
        For i As Integer = 0 To tnl.Count - 1
            If i = 0 Then
                lowNo = tnl.Item(i).Number : highNo = lowNo
            Else
                If lowNo > tnl.Item(i).Number Then
                    lowNo = tnl.Item(i).Number
                ElseIf highNo < tnl.Item(i).Number Then
                    highNo = tnl.Item(i).Number
                End If
            End If
        Next i

        ' Starts with a text that is unlikely to equal any real one, so the first entry is never
        ' treated as a duplicate.
        Dim inner As String = "...Highly!Improbable#String~%"
        ' Tries every integer between the lowest and highest Number, so numbers that no entry has
        ' are skipped.
        For i As Integer = lowNo To highNo
            For Each tn As TxtNum In tnl
                If i = tn.Number Then
                    ' Only the text emitted just before is compared, ignoring case, so (1,"A"),
                    ' (2,"a") outputs just "A". An equal text further back is repeated.
                    If String.Compare(inner, tn.Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Exit For 'weed out duplicates

                    inner = tn.Text
                    If strb.Length > 0 Then strb &= CRLF
                    If showNums Then strb &= "[" & tn.Number.ToString & "]"
                    strb &= inner
                    Exit For
                End If
            Next
        Next i

        Return strb
    End Function
End Module
