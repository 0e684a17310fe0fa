Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Helpers shared by the data layer, the main program and the reports: text and number parsing,
''' times, grades and ages, names, file names, sorting, and the small data look-ups they rest on.
''' </summary>
Public Module SharedFns

    ''' <summary>Database kinds: 1 is the local (school) database, 2 the server (district) one.</summary>
    Public Enum DBTypes As Short
        MSAccess = 1
        SQLServer = 2
        Access = 1
        SQL_Server = 2
        dBase = 3
        FoxPro = 4
    End Enum

    ''' <summary>Where a Lists entry lives: ODBC_Mode is the local (school) database.</summary>
    Public Enum DB_Type As Short
        ODBC_Mode = 1
    End Enum

    ''' <summary>Kinds of entry ChkKeyPress and ChkDataType check for</summary>
    Public Enum NA_DataTypes
        NA_Text = 0
        dattyp_anycase = 1
        dattyp_Numeric = 2
        dattyp_valid_file = 3
    End Enum

    ''' <summary>Three-way answers such as MedGeneral.hasExpired's: no, yes, or neither</summary>
    Public Enum BooleanCheck
        IsFalse = 0
        IsTrue = 1
        IsUnknown = 2
    End Enum

    ''' <summary>Procedure numbers and names; Get_Proc_Name loads it on first use.</summary>
    Public ProcsLst_All As List(Of TxtNum)

#Region "Messages and keys"

    Public Sub ShowMsg(ByVal bodyTxt As String, ByVal titleTxt As String)
        MessageBox.Show(bodyTxt, titleTxt, MessageBoxButton.OK, _
                                                                     MessageBoxImage.Information, MessageBoxResult.OK)
    End Sub

    Public Sub SoundBeep()
        Beep()
    End Sub

    ''' <summary>
    ''' Checks a typed key for the kind of entry (CntrlHelpers.Chk_KeyPress) and refuses it, with a
    ''' beep, when it does not fit. Characters in extraChars are always accepted. When the check
    ''' fills in the text itself (a time), the box gets that text.
    ''' </summary>
    Public Sub ChkKeyPress(e As Input.TextCompositionEventArgs, tb As TextBox, typ As NA_DataTypes, extraChars As String)
        If extraChars.Length > 0 AndAlso e.Text.Length > 0 AndAlso extraChars.Contains(e.Text) Then Exit Sub
        Dim fltr As String = "Text"
        If typ = NA_DataTypes.dattyp_Numeric Then fltr = "Integer"
        If typ = NA_DataTypes.dattyp_valid_file Then fltr = "FileName"
        Dim allTxt As String = tb.Text
        If CntrlHelpers.Chk_KeyPress(e, fltr, allTxt) = Res.User_Complete AndAlso e.Handled Then
            tb.Text = allTxt
            tb.CaretIndex = allTxt.Length
        End If
    End Sub

    ''' <summary>True when val suits the kind of entry (blank always does); else rslt tells why.</summary>
    Public Function ChkDataType(typ As NA_DataTypes, val As String, ByRef rslt As String) As Boolean
        rslt = ""
        val = val.Trim
        If val.Length = 0 Then Return True
        Select Case typ
            Case NA_DataTypes.dattyp_Numeric
                If Not IsNumeric(val) Then rslt = "The entry must be a number."
            Case NA_DataTypes.dattyp_valid_file
                If val.IndexOfAny(Path.GetInvalidFileNameChars()) > -1 OrElse val.Contains("\") OrElse val.Contains("/") Then
                    rslt = "The entry may not hold any of these characters: \ / : * ? "" < > |"
                End If
        End Select
        Return rslt.Length = 0
    End Function

    ''' <summary>True when val lies from lowest to highest; else rslt tells the range.</summary>
    Public Function ChkNumericRange(val As Double, lowest As Double, highest As Double, ByRef rslt As String) As Boolean
        rslt = ""
        If val < lowest OrElse val > highest Then rslt = "The entry must be from " & lowest.ToString & " to " & highest.ToString & "."
        Return rslt.Length = 0
    End Function

    ''' <summary>
    ''' True when s is blank or a number of zero or more with at most maxDigits whole digits;
    ''' otherwise the user is told and False is returned.
    ''' </summary>
    Public Function Chk1pwnum(s As String, maxDigits As Integer) As Boolean
        s = s.Trim
        If s.Length = 0 Then Return True
        Dim d As Double = ParseDbl(s, -1)
        If d >= 0 AndAlso Fix(d).ToString(CultureInfo.InvariantCulture).Length <= maxDigits Then Return True
        ShowMsg("Please enter a number from 0 to " & New String("9"c, maxDigits) & ".", "Invalid Entry")
        Return False
    End Function

    ''' <summary>Marks a box as wrong (red border, the message as its tip), or clears the mark when errMsg is blank.</summary>
    Public Sub Set4Error(ctl As Control, errMsg As String)
        If errMsg.Length = 0 Then
            ctl.ClearValue(Control.BorderBrushProperty)
            ctl.ToolTip = Nothing
        Else
            ctl.BorderBrush = Media.Brushes.Red
            ctl.ToolTip = errMsg
        End If
    End Sub

    ''' <summary>
    ''' An empty box gets a single space so that there is always something selected, which means
    ''' calling this can change the Text.
    ''' </summary>
    Public Sub SelText(ByRef cntrl As Controls.TextBox)
        Dim nChars As Integer = cntrl.Text.Length

        cntrl.SelectionStart = 0
        If nChars > 0 Then
            cntrl.SelectionLength = nChars
        Else
            cntrl.Text = " "
            cntrl.SelectionLength = 1
        End If
    End Sub

    ''' <summary>Keeps a window's saved top/left on the screen: a place off the screen moves to its edge.</summary>
    Public Sub CheckLocation(ByRef top As Integer, ByRef left As Integer)
        Dim scrTop As Integer = CInt(SystemParameters.VirtualScreenTop)
        Dim scrLeft As Integer = CInt(SystemParameters.VirtualScreenLeft)
        If top < scrTop OrElse top > scrTop + CInt(SystemParameters.VirtualScreenHeight) - 50 Then top = scrTop
        If left < scrLeft OrElse left > scrLeft + CInt(SystemParameters.VirtualScreenWidth) - 50 Then left = scrLeft
    End Sub

    ''' <summary>The rich text box's text as a plain HTML page (paragraphs become line breaks).</summary>
    Public Function Rtf2Html(rtb As RichTextBox) As String
        Dim txt As String = New Documents.TextRange(rtb.Document.ContentStart, rtb.Document.ContentEnd).Text
        txt = Net.WebUtility.HtmlEncode(txt.TrimEnd()).Replace(CRLF, "<br>").Replace(vbLf, "<br>")
        Return "<html><body>" & txt & "</body></html>"
    End Function

#End Region

#Region "Numbers and text"

    ''' <summary>The whole number in s (a decimal is cut to its whole part), or dflt when there is none.</summary>
    Public Function ParseInt(s As String, Optional dflt As Integer = 0) As Integer
        Dim i As Integer
        Dim d As Double
        If s Is Nothing Then Return dflt
        If Integer.TryParse(s.Trim, NumberStyles.Integer, CultureInfo.CurrentCulture, i) Then Return i
        If Double.TryParse(s.Trim, NumberStyles.Float, CultureInfo.CurrentCulture, d) AndAlso
            d > Integer.MinValue - 1.0 AndAlso d < Integer.MaxValue + 1.0 Then Return CInt(Fix(d))
        Return dflt
    End Function

    ''' <summary>The number in s, or dflt when s holds none.</summary>
    Public Function ParseDbl(s As String, Optional dflt As Double = 0) As Double
        Dim d As Double
        If s IsNot Nothing AndAlso Double.TryParse(s.Trim, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then Return d
        Return dflt
    End Function

    ''' <summary>x rounded to the nearest multiple of increment (halves away from zero): (48.37, 0.25) gives 48.25.</summary>
    Public Function RoundNum(x As Double, increment As Double) As Double
        If increment <= 0 Then Return x
        Return Math.Round(Math.Round(x / increment, MidpointRounding.AwayFromZero) * increment, 10)
    End Function

    ''' <summary>num / den, or 0 when den is 0.</summary>
    Public Function DividedBy(num As Double, den As Double) As Double
        If den = 0 Then Return 0
        Return num / den
    End Function

    ''' <summary>The first n characters of s (all of s when it is shorter; "" for Nothing or n below 1).</summary>
    Public Function MaxLength(s As String, n As Integer) As String
        If s Is Nothing OrElse n < 1 Then Return ""
        If s.Length > n Then Return s.Substring(0, n)
        Return s
    End Function

    ''' <summary>Blanks the leading zeros of a number, keeping its width: "007" gives "  7", "0.5" stays.</summary>
    Public Function BLZ(s As String) As String
        Dim i As Integer = 0
        Do While i < s.Length - 1 AndAlso s(i) = "0"c AndAlso Char.IsDigit(s(i + 1))
            i += 1
        Loop
        Return New String(" "c, i) & s.Substring(i)
    End Function

    ''' <summary>Drops the trailing zeros of a decimal number, and its point when nothing follows: "48.50" gives "48.5", "48.0" gives "48".</summary>
    Public Function BTZ(s As String) As String
        If s.IndexOf("."c) < 0 Then Return s
        Return s.TrimEnd("0"c).TrimEnd("."c)
    End Function

    ''' <summary>"" for a zero ("0", "0.0"), otherwise s as it is.</summary>
    <Extension()>
    Public Function MakeZeroBlank(s As String) As String
        If IsNumeric(s) AndAlso CDbl(s) = 0 Then Return ""
        Return s
    End Function

    ''' <summary>The ordinal word for n: 1 gives "First", 12 "Twelfth"; past twenty, "21st", "22nd", ...</summary>
    Public Function numberth(n As Integer) As String
        Dim words() As String = {"Zeroth", "First", "Second", "Third", "Fourth", "Fifth", "Sixth", "Seventh", "Eighth", "Ninth", "Tenth",
                                 "Eleventh", "Twelfth", "Thirteenth", "Fourteenth", "Fifteenth", "Sixteenth", "Seventeenth",
                                 "Eighteenth", "Nineteenth", "Twentieth"}
        If n >= 0 AndAlso n <= 20 Then Return words(n)
        Return Ordinal(n)
    End Function

    ''' <summary>n with its ordinal ending: 1st, 2nd, 3rd, 4th, 11th, 12th, 13th, 21st.</summary>
    Private Function Ordinal(n As Integer) As String
        Dim sfx As String = "th"
        If (Math.Abs(n) Mod 100) \ 10 <> 1 Then
            Select Case Math.Abs(n) Mod 10
                Case 1 : sfx = "st"
                Case 2 : sfx = "nd"
                Case 3 : sfx = "rd"
            End Select
        End If
        Return n.ToString & sfx
    End Function

    ''' <summary>Splits "120/80" into "120" and "80"; without a "/" the second part is "".</summary>
    Public Sub BP_Parse(s As String, ByRef first As String, ByRef second As String)
        Dim i As Integer = s.IndexOf("/"c)
        If i < 0 Then
            first = s.Trim
            second = ""
        Else
            first = s.Substring(0, i).Trim
            second = s.Substring(i + 1).Trim
        End If
    End Sub

    ''' <summary>The value of key in "key=value" pairs joined by delim, e.g. ("User ID=nurse;Password=x", "User ID", ";") gives "nurse".</summary>
    Public Function Get_ParmVal(s As String, key As String, delim As String) As String
        For Each part As String In s.Split(New String() {delim}, StringSplitOptions.RemoveEmptyEntries)
            Dim i As Integer = part.IndexOf("="c)
            If i > 0 AndAlso String.Equals(part.Substring(0, i).Trim, key.Trim, StringComparison.OrdinalIgnoreCase) Then
                Return part.Substring(i + 1).Trim
            End If
        Next
        Return ""
    End Function

    Public Function RepChar(ByVal txt As String, ByVal posn As Integer, ByVal rep As Char) As String
        Dim T2 As String
        Dim i2 As Integer = txt.Length
        If posn > -1 And posn < i2 Then
            If posn = 0 Then
                If i2 = 1 Then
                    T2 = rep
                Else
                    T2 = rep & txt.Substring(1)
                End If
            ElseIf posn = txt.Length - 1 Then
                T2 = txt.Substring(0, i2 - 1) & rep
            Else
                T2 = txt.Substring(0, posn) & rep & txt.Substring(posn + 1)
            End If
        Else
            T2 = txt
        End If
        Return T2
    End Function

    ''' <summary>"Last, First M" or, with firstNameFirst, "First M Last"; blank parts are left out.</summary>
    Public Function Bld_Name(lastName As String, firstName As String, mi As String, Optional firstNameFirst As Boolean = False) As String
        Dim given As String = (firstName.Trim & " " & mi.Trim).Trim
        If firstNameFirst Then Return (given & " " & lastName.Trim).Trim
        If given.Length = 0 Then Return lastName.Trim
        If lastName.Trim.Length = 0 Then Return given
        Return lastName.Trim & ", " & given
    End Function

    ''' <summary>The four-character Soundex code of a name ("Robert" and "Rupert" give "R163"); "" for no letters.</summary>
    Public Function Get_Soundex(name As String) As String
        Const codes As String = "01230120022455012623010202"
        Dim letters As String = Regex.Replace(name.ToUpperInvariant, "[^A-Z]", "")
        If letters.Length = 0 Then Return ""
        Dim rv As String = letters.Substring(0, 1)
        Dim last As Char = codes(AscW(letters(0)) - 65)
        For i As Integer = 1 To letters.Length - 1
            Dim c As Char = codes(AscW(letters(i)) - 65)
            If c <> "0"c AndAlso c <> last Then rv &= c
            ' H and W do not separate letters of the same code; vowels do.
            If letters(i) <> "H"c AndAlso letters(i) <> "W"c Then last = c
            If rv.Length = 4 Then Exit For
        Next
        Return rv.PadRight(4, "0"c)
    End Function

    ''' <summary>Text for sorting a True/False column: checked items ("0") come before the others ("1").</summary>
    Public Function fmtBool4Sort(b As Boolean) As String
        Return If(b, "0", "1")
    End Function

    ''' <summary>Text for sorting a date column: yyyyMMddHHmmss.</summary>
    Public Function fmtDate4Sort(d As Date) As String
        Return d.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The same for a date held as text; a blank or unreadable date gives "" and sorts first.</summary>
    Public Function fmtDate4Sort(d As String) As String
        Dim dt As Date
        If Date.TryParse(d, dt) Then Return fmtDate4Sort(dt)
        Return ""
    End Function

#End Region

#Region "Times, dates, ages and grades"

    ''' <summary>
    ''' An HHMM time (930, 1405) for display, on the 12-hour clock ("9:30 AM") unless the settings
    ''' ask for military time ("09:30"). A time outside 1 to 2359 gives "".
    ''' </summary>
    Public Function FmtTime(hhmm As Integer) As String
        Return FmtTime(hhmm, NA_Globals IsNot Nothing AndAlso NA_Globals.UseMilitaryTime)
    End Function

    ''' <summary>An HHMM time for display: military gives "14:05", otherwise "2:05 PM".</summary>
    Public Function FmtTime(hhmm As Integer, military As Boolean) As String
        If hhmm < 1 OrElse hhmm > 2359 OrElse hhmm Mod 100 > 59 Then Return ""
        Dim t As Date = Date.MinValue.AddHours(hhmm \ 100).AddMinutes(hhmm Mod 100)
        Return t.ToString(If(military, "HH:mm", "h:mm tt"), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A typed time back to HHMM: "9:30 AM" and "930" give 930, "2:05 pm" and "14:05" give 1405;
    ''' text that is no time gives 0.
    ''' </summary>
    Public Function FmtTime(txt As String) As Integer
        Dim m As Match = Regex.Match(txt.Trim.ToUpperInvariant, "^(\d{1,2})(?::?(\d{2}))?\s*([AP])?\.?M?\.?$")
        If Not m.Success Then Return 0
        Dim hr As Integer = CInt(m.Groups(1).Value)
        Dim mn As Integer = If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0)
        If mn > 59 Then Return 0
        If m.Groups(3).Success Then
            If hr < 1 OrElse hr > 12 Then Return 0
            If hr = 12 Then hr = 0
            If m.Groups(3).Value = "P" Then hr += 12
        ElseIf hr > 23 Then
            Return 0
        End If
        Return hr * 100 + mn
    End Function

    ''' <summary>An HHMM time moved by mins minutes, kept within the day: (1150, 15) gives 1205.</summary>
    Public Function Add_Time(hhmm As Integer, mins As Integer) As Short
        Dim t As Integer = (hhmm \ 100) * 60 + hhmm Mod 100 + mins
        If t < 0 Then t = 0
        If t > 23 * 60 + 59 Then t = 23 * 60 + 59
        Return CShort((t \ 60) * 100 + t Mod 60)
    End Function

    ''' <summary>
    ''' The start of the school year that holds asOf (default today): the month and day of the
    ''' settings' StartDate (15 August when none), in asOf's year or, before that day, the year
    ''' before.
    ''' </summary>
    Public Function Get_RecentStartDate(Optional asOf As Date = Nothing) As Date
        If asOf = Date.MinValue Then asOf = Date.Today
        Dim strt As Date = If(NA_Globals Is Nothing, New Date(2000, 8, 15), NA_Globals.StartDate)
        Dim rv As New Date(asOf.Year, strt.Month, Math.Min(strt.Day, Date.DaysInMonth(asOf.Year, strt.Month)))
        If rv > asOf.Date Then rv = rv.AddYears(-1)
        Return rv
    End Function

    ''' <summary>The date n years before dat.</summary>
    Public Function Get_YrsPrior(dat As Date, n As Integer) As Date
        Return dat.AddYears(-n)
    End Function

    ''' <summary>Whole months from dob to asOf (default today); callers take years as months \ 12.</summary>
    Public Function Calc_Age(dob As Date, Optional asOf As Date = Nothing) As Integer
        If asOf = Date.MinValue Then asOf = Date.Today
        Dim months As Integer = (asOf.Year - dob.Year) * 12 + asOf.Month - dob.Month
        If asOf.Day < dob.Day Then months -= 1
        Return months
    End Function

    ''' <summary>
    ''' The grade in the school year that holds asOf (default today) of a student who started
    ''' kindergarten (grade 0) in the school year beginning in yrStartedK; -9 when that year is
    ''' unknown (before 1900).
    ''' </summary>
    Public Function Calc_Grade(yrStartedK As Integer, Optional asOf As Date = Nothing) As Short
        If yrStartedK < 1900 Then Return -9
        Return CShort(Get_RecentStartDate(asOf).Year - yrStartedK)
    End Function

    ''' <summary>The year a student now in grade grd started kindergarten (inverse of Calc_Grade).</summary>
    Public Function Get_Yr_Started_K(grd As Integer) As Short
        Return CShort(Get_RecentStartDate().Year - grd)
    End Function

    ''' <summary>
    ''' The year a child born on dob starts kindergarten: the school year in which the child is
    ''' five on its first day.
    ''' </summary>
    Public Function Calc_Yr_Started_K(dob As Date) As Short
        Dim strt As Date = Get_RecentStartDate(New Date(dob.Year + 5, 12, 31))
        If Calc_Age(dob, strt) < 60 Then Return CShort(strt.Year + 1)
        Return CShort(strt.Year)
    End Function

    ''' <summary>
    ''' A grade number as shown: -3 "SP", -2 the settings' K_Less_2 ("EC"), -1 "PK", 0 "K",
    ''' 1 to 12 "1st" to "12th", and past 12 "Sr.+1", "Sr.+2", ...; any other number gives "".
    ''' </summary>
    Public Function Convert_Grade(grd As Integer) As String
        Select Case grd
            Case -3 : Return "SP"
            Case -2 : Return If(NA_Globals Is Nothing OrElse NA_Globals.K_Less_2.Length = 0, "EC", NA_Globals.K_Less_2)
            Case -1 : Return "PK"
            Case 0 : Return "K"
            Case 1 To 12 : Return Ordinal(grd)
            Case Is > 12 : Return "Sr.+" & (grd - 12).ToString
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' A grade as shown (or typed) back to its number: "K" 0, "PK" and "Pre-K" -1, "EC" (or the
    ''' settings' K_Less_2) -2, "SP" -3, "Sr.+2" 14, "3rd", "'3" and "3" 3; anything else -9.
    ''' </summary>
    Public Function Convert_Grade(txt As String) As Short
        Dim t As String = txt.Trim.TrimStart("'"c).Trim.ToUpperInvariant
        If t.StartsWith("SR.+") Then Return CShort(12 + ParseInt(t.Substring(4), 0))
        Dim m As Match = Regex.Match(t, "^-?\d+")
        If m.Success Then Return CShort(m.Value)
        If NA_Globals IsNot Nothing AndAlso NA_Globals.K_Less_2.Length > 0 AndAlso t = NA_Globals.K_Less_2.ToUpperInvariant Then Return -2
        Select Case t
            Case "K", "KG", "KINDERGARTEN" : Return 0
            Case "PK", "PRE-K", "PREK", "PRE-KINDERGARTEN" : Return -1
            Case "EC" : Return -2
            Case "SP" : Return -3
        End Select
        Return -9
    End Function

#End Region

#Region "Files"

    Public Function EndDelim(ByVal txt As String, _
                                     Optional ByRef delim As String = "\") As String
        txt = txt.Trim
        If txt.Length = 0 Then Return txt
        If Not txt.EndsWith(delim) Then txt &= delim
        Return txt
    End Function

    Public Sub Split_FnExt(ByVal fullfn As String, ByRef FN As String, ByRef ext As String)
        fullfn = fullfn.Trim
        ext = Path.GetExtension(fullfn)
        ext = ext.Replace(".", "")
        If ext.Length = 0 Then
            If fullfn.EndsWith(".") Then
                FN = fullfn.Substring(0, fullfn.Length - 1)
            Else
                FN = fullfn
            End If
        Else
            FN = fullfn.Substring(0, fullfn.Length - ext.Length - 1)
        End If
    End Sub

    Public Sub Split_PthFn(ByVal fullp As String, ByRef pth As String, ByRef FN As String)
        fullp = fullp.Trim
        FN = Path.GetFileName(fullp)
        If FN.Length = 0 Then
            pth = fullp
        Else
            pth = fullp.Substring(0, fullp.Length - FN.Length)
        End If
        pth = pth.Replace("\bin", "").Replace("\Debug", "")
    End Sub

    Public Function Kill_Rpt(ByVal FN As String) As Integer
        Return Kill_Rpt(FN, True)
    End Function

    Public Function Kill_Rpt(ByVal FN As String, ByVal sup As Boolean) As Integer
        Dim rtn As Integer = 0
        Dim Uerr As String
        Try
            File.Delete(FN)
        Catch ex As FileNotFoundException
        Catch ex As DirectoryNotFoundException
        Catch ex As Exception
            If Not sup Then
                Uerr = "Could not erase file(s) specified by '" & FN
                Uerr &= "'." & CRLF & CRLF & "Program will continue."
                ShowMsg(Uerr, "Error Deleting File")
            End If
            rtn = -1
        End Try
        Return rtn
    End Function

    ''' <summary>VB's Dir: the first file matching pattern, then (called without one) the next; "" when none is left.</summary>
    Public Function Dir_FN(Optional pattern As String = Nothing) As String
        Try
            If pattern Is Nothing Then Return FileSystem.Dir()
            Return FileSystem.Dir(pattern)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>Keeps a log file from growing past 1 MB: a larger file is moved aside to fileName.old.</summary>
    Public Sub ManageFileSize(fileName As String)
        Try
            If File.Exists(fileName) AndAlso New FileInfo(fileName).Length > 1048576 Then
                File.Copy(fileName, fileName & ".old", True)
                File.Delete(fileName)
            End If
        Catch ex As Exception
            If dbaTrace Then logit.LogMulti("SharedFns.ManageFileSize: Error - " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Sorting"

    'assumes zero indexed lists (first index = 0)  
    Sub QSort_str(ByRef inp_lst() As String, ByRef out_inds() As Integer, _
        ByVal lwrb As Integer, ByVal uprb As Integer)
        Try

            Dim lw As Integer = lwrb
            Dim hgh As Integer = uprb
            ' The pivot value is copied, so it stays fixed while swaps move elements.
            Dim mid As String = inp_lst((lwrb + uprb) \ 2) 'Mid is pivot (midpoint)  
            Do Until (Not lw <= hgh)
                ' The bound checks keep both scans inside lwrb to uprb.
                Do While (inp_lst(lw) < mid And lw < uprb)
                    lw += 1
                Loop
                Do While (mid < inp_lst(hgh) And hgh > lwrb)
                    hgh -= 1
                Loop
                If Not (lw > hgh) Then
                    Dim swap_str As String = inp_lst(lw)
                    inp_lst(lw) = inp_lst(hgh)
                    inp_lst(hgh) = swap_str
                    Dim swap_int = out_inds(lw)
                    out_inds(lw) = out_inds(hgh)
                    out_inds(hgh) = swap_int
                    lw += 1
                    hgh -= 1
                End If
            Loop
            If lwrb < hgh Then
                QSort_str(inp_lst, out_inds, lwrb, hgh)
            End If
            If lw < uprb Then
                QSort_str(inp_lst, out_inds, lw, uprb)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' inds is reallocated and filled with 0 to n, so the caller's contents are discarded.
    ''' Afterwards inds(i) is the original index of the i-th smallest string: {"b","c","a"} gives
    ''' {2,0,1}.
    ''' </summary>
    Sub Sort_strs(ByRef strs() As String, ByRef inds() As Integer)
        'returns sorted index list of input strings  


        Try
            'sort list of strings   
            'and get list of indexes so the original list can be
            'ordered after the sort, depending on sort direc
            Dim lwr As Integer = 0
            Dim upr As Integer = strs.GetUpperBound(0)
            ReDim inds(upr)
            For i As Integer = 0 To upr
                inds(i) = i
            Next

            Select Case upr - lwr
                Case 0 'already sorted if one item  
                Case 1 'if two items out of order
                    If strs(lwr) > strs(upr) Then
                        inds(lwr) = upr
                        inds(upr) = lwr
                        Dim swap_str As String = strs(lwr)
                        strs(lwr) = strs(upr)
                        strs(upr) = swap_str
                    End If
                Case Else 'anything more than 2 items needs sorting  
                    QSort_str(strs, inds, lwr, upr)
            End Select


        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' col sorted by the text after the first sep in each item ("Rpt_12 > Report name" by
    ''' "Report name"); an item without sep, or a blank sep, sorts by its whole text.
    ''' </summary>
    Public Function sortCol(col As Collection(Of String), Optional sep As String = ">") As Collection(Of String)
        Dim vals(col.Count - 1) As String
        Dim order(col.Count - 1) As Integer
        Dim sorted As New Collection(Of String)
        If col.Count = 0 Then Return sorted
        For i As Integer = 0 To col.Count - 1
            Dim p As Integer = If(sep.Length = 0, -1, col(i).IndexOf(sep))
            vals(i) = If(p > -1, col(i).Substring(p + sep.Length).Trim, col(i))
        Next
        Sort_strs(vals, order)
        For i As Integer = 0 To col.Count - 1
            sorted.Add(col(order(i)))
        Next
        Return sorted
    End Function

#End Region

#Region "Look-ups in the database"

    ''' <summary>
    ''' Runs a SELECT whose values are passed as the parameters @p0, @p1, ... on a connection of
    ''' its own; closing the returned reader closes that connection.
    ''' </summary>
    Private Function Select_Parms(sql As String, ParamArray vals() As Object) As SqlDataReader
        Dim conn As New SqlConnection(NA_Globals.ConnectionStringMain)
        Dim cmd As New SqlCommand(sql, conn)
        For i As Integer = 0 To vals.Length - 1
            Dim typ As SqlDbType = If(TypeOf vals(i) Is Date, SqlDbType.DateTime, If(TypeOf vals(i) Is String, SqlDbType.VarChar, SqlDbType.Int))
            cmd.Parameters.Add("@p" & i.ToString, typ).Value = vals(i)
        Next
        conn.Open()
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Fills col with one item per row of tbl that meets whereClause (which may end in its own
    ''' Order By): the key column formatted with fmt, then " - " and the text column when one is
    ''' named. Returns the count of items added.
    ''' </summary>
    Public Function Load_col_from_Tbl(dbtyp As Short, ByRef col As Collection(Of String), tbl As String, keyCol As String,
                                      txtCol As String, whereClause As String, fmt As String) As Integer
        Dim dr As SqlDataReader = Nothing
        Dim cnt As Integer = 0
        If col Is Nothing Then col = New Collection(Of String)
        Try
            Dim sql As String = "Select " & keyCol & If(txtCol.Length > 0, ", " & txtCol, "") & " From " & tbl & " (Nolock)"
            If whereClause.Trim.Length > 0 Then sql &= " Where " & whereClause
            If sql.IndexOf("Order By", StringComparison.OrdinalIgnoreCase) < 0 Then sql &= " Order By " & If(txtCol.Length > 0, txtCol, keyCol)
            dr = DB_Access.Run_SQL_Select(dbtyp, sql)
            Do While dr IsNot Nothing AndAlso dr.Read
                Dim itm As String = If(fmt.Length > 0 AndAlso IsNumeric(dr(0)), Format(CDbl(dr(0)), fmt), GenDB.CatchNullC(dr, 0).Trim)
                If txtCol.Length > 0 Then itm &= " - " & GenDB.CatchNullC(dr, 1).Trim
                col.Add(itm)
                cnt += 1
            Loop
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Disp_AND_Log, 235601, "Error loading the list from table " & tbl & ".",
                                                        ex, "No remedy is available.", "SharedFns:Load_col_from_Tbl")
            If rethrow Then Throw
        Finally
            DB_Access.CloseDataReader(dr)
        End Try
        Return cnt
    End Function

    ''' <summary>The procedures list: Lists section "Procedures", key = procedure number, value = its name.</summary>
    Public Function Get_ProcsList(dbtyp As Short) As List(Of TxtNum)
        Dim rv As New List(Of TxtNum)
        Dim lst As New Ini_Data()
        If lst.Get_INI(dbtyp, "Procedures") > 0 Then
            For Each itm As IniDatum In lst
                rv.Add(New TxtNum(itm.Key_Value.Trim, ParseInt(itm.Key_Name, 0)))
            Next
        End If
        Return rv
    End Function

    Public Function Get_Proc_Name(procNo As Short) As String
        Dim retVal As String = ""
        If ProcsLst_All Is Nothing Then ProcsLst_All = Get_ProcsList(NA_Globals.DBType)
        ' Returns the first match, or an empty string when there is none.
        For j = 0 To ProcsLst_All.Count - 1
            If ProcsLst_All.Item(j).Number = procNo Then
                retVal = ProcsLst_All.Item(j).Text
                Exit For
            End If
        Next
        Return retVal
    End Function

    ''' <summary>
    ''' The database a Lists entry ("Section:Key") is read from: the local one (1) when the Lists
    ''' entry Data_Source of that key, or else of its section, says LOCAL; otherwise the working
    ''' database. Administrators, and a working local database, always use the working one.
    ''' </summary>
    Public Function GetINISource(listKey As String) As Short
        If NA_Globals.DBType = DBTypes.MSAccess OrElse NA_Globals.IsAdministrator Then Return NA_Globals.DBType
        Dim src As String = DB_Access.Get_from_Lists(DBTypes.SQLServer, "Data_Source", listKey, "")
        If src.Length = 0 AndAlso listKey.Contains(":") Then
            src = DB_Access.Get_from_Lists(DBTypes.SQLServer, "Data_Source", listKey.Substring(0, listKey.IndexOf(":"c)), "")
        End If
        If src.Trim.ToUpper.StartsWith("L") Then Return DBTypes.MSAccess
        Return NA_Globals.DBType
    End Function

    Public Function Get_AbnVisionLimit() As Integer
        Return Get_AbnVisionLimit(DB_Access.Get_from_Lists(GetINISource("Abnormal_Screen:Vision"),
                                                           "Abnormal_Screen", "Vision", "20/40"))
    End Function

    Public Function Get_AbnVisionLimit(ByVal visAcuity As String) As Integer
        ' Returns integer limit at/above which vision is abnormal.
        '         If visAcuity is not a valid format, return result is -1

        Dim limit, lft As String
        Dim wrk As Decimal
        Dim hlf As Decimal      ' return result is based on 50% of limit
        Dim wid As Integer      ' width of abnormal zone
        Dim i1 As Integer
        Dim ex As Boolean       ' flag if limit ends with "+"
        ' Without a "/", or with nothing after it, the result is -1. A non-numeric or non-positive
        ' side also returns -1.
        i1 = visAcuity.IndexOf("/")
        If i1 > -1 Then
            If i1 < visAcuity.Length - 1 Then
                lft = visAcuity.Substring(0, i1)
                limit = visAcuity.Substring(i1 + 1)
            Else
                Return -1
            End If
        Else
            Return -1
        End If
        ex = limit.EndsWith("+")
        If ex Then limit = limit.Replace("+", "")
        hlf = ParseInt(limit, -1)
        If hlf < 1 Then Return -1
        ' A trailing "+" doubles the denominator, which halves the result.
        If ex Then hlf = hlf * 2
        wrk = ParseInt(lft, -1)
        If wrk < 1 Then Return -1
        ' VB applies * and / before Mod, so the ratio is taken modulo 1000. For example, "20/40"
        ' gives 100*20/40 = 50, and "20/40+" gives 100*20/80 = 25.
        wid = RoundNum(100 * wrk / hlf Mod 1000, 1)
        ' A result of zero falls back to 50.
        If wid = 0 Then wid = 50
        Return wid
    End Function

    ''' <summary>The first ExtDocuments Seq_No of a visit revision's documents; each revision has ten (seq to seq + 9).</summary>
    Public Sub convertSeq_No(ByRef seq As Integer, visitNo As Integer, revNo As Integer)
        seq = visitNo * 10000 + revNo * 10
    End Sub

    ''' <summary>Get_Visit_Info for every sequence number.</summary>
    Public Function Get_Visit_Info(studKey As Integer, medKey As Integer, medNo As Integer, dat As Date) As Visit_Logs
        Return Get_Visit_Info(studKey, medKey, medNo, dat, -1)
    End Function

    ''' <summary>
    ''' The student's visits (latest revisions) on dat that gave the medication (Visit_Meds
    ''' Med_Key, Med_No) or, for medKey -1, the procedure (Visit_Procs Proc_No = medNo, and
    ''' Seq_No = seqNo unless seqNo is below 0), latest first, so the last item is the day's first.
    ''' A medNo that is a whole multiple of 10000 matches every dose of medication medNo \ 10000.
    ''' </summary>
    Public Function Get_Visit_Info(studKey As Integer, medKey As Integer, medNo As Integer, dat As Date, seqNo As Integer) As Visit_Logs
        Dim rv As New Visit_Logs
        Dim dr As SqlDataReader = Nothing
        Dim sql As String = "Select vl.* From Visit_Log as vl Inner Join vwHighest_RevNo as hr" &
            " On hr.Stud_Key = vl.Student_Key And hr.Vst_No = vl.Visit_No And hr.Rev_No = vl.Revision_No" &
            " Where vl.Student_Key = @p0 And vl.Visit_Date >= @p1 And vl.Visit_Date < @p2 And Exists (Select * From "
        Dim item As Integer = medNo
        If medKey = -1 Then
            sql &= "Visit_Procs as vx Where vx.Proc_No = @p3"
            If seqNo >= 0 Then sql &= " And vx.Seq_No = @p4"
        ElseIf medNo >= 10000 AndAlso medNo Mod 10000 = 0 Then
            sql &= "Visit_Meds as vx Where vx.Med_No / 10000 = @p3 And vx.Med_Key = @p4"
            item = medNo \ 10000
        Else
            sql &= "Visit_Meds as vx Where vx.Med_No = @p3 And vx.Med_Key = @p4"
        End If
        sql &= " And vx.Student_Key = vl.Student_Key And vx.Visit_No = vl.Visit_No And vx.Revision_No = vl.Revision_No)" &
            " Order By vl.Time_In desc, vl.Visit_No desc"
        Dim vals As New List(Of Object) From {studKey, dat.Date, dat.Date.AddDays(1), item}
        If medKey <> -1 Then
            vals.Add(medKey)
        ElseIf seqNo >= 0 Then
            vals.Add(seqNo)
        End If
        Try
            dr = Select_Parms(sql, vals.ToArray)
            rv.Load_DataReader(dr, False, NA_Globals.DBType)
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Disp_AND_Log, 235602, "Error reading the visits of a medication or procedure.",
                                                        ex, "No remedy is available.", "SharedFns:Get_Visit_Info")
            If rethrow Then Throw
        Finally
            DB_Access.CloseDataReader(dr)
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Whether a PRN medication or procedure may be given at adminTime (HHMM) on visDate. Its
    ''' frequency sets the limits: a least time between doses ("q4h", "every 4 hours", "4 hrs")
    ''' and a most doses a day ("2X", "X2"). Doses of other visits that day (visitNo is the one
    ''' being edited) count against them. When refused and tellUser is set, the user is told why.
    ''' </summary>
    Public Function PRN_TimeFrame_OK(freq As String, studKey As Integer, visDate As Date, visitNo As Integer, medKey As Integer,
                                     medNo As Integer, adminTime As Integer, studName As String, tellUser As Boolean) As Boolean
        Dim f As String = freq.ToUpperInvariant
        Dim m As Match = Regex.Match(f, "(?:Q|EVERY)\s*(\d+(?:\.\d+)?)\s*(?:H|HOURS?|HRS?)?\b|(\d+(?:\.\d+)?)\s*(?:HOURS?|HRS?)\b")
        Dim gapMins As Integer = 0
        If m.Success Then gapMins = CInt(ParseDbl(If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value)) * 60)
        m = Regex.Match(f, "(\d+)\s*X|X\s*(\d+)")
        Dim maxDoses As Integer = 0
        If m.Success Then maxDoses = ParseInt(If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value))
        If gapMins <= 0 AndAlso maxDoses <= 0 Then Return True

        Dim given As Integer = 0
        Dim tooClose As Integer = -1
        Dim minsNow As Integer = (adminTime \ 100) * 60 + adminTime Mod 100
        For Each vst As Visit_Log In Get_Visit_Info(studKey, medKey, medNo, visDate)
            If vst.Visit_No = visitNo OrElse vst.Time_In < 1 OrElse vst.Time_In > 2400 Then Continue For
            given += 1
            If Math.Abs(minsNow - ((vst.Time_In \ 100) * 60 + vst.Time_In Mod 100)) < gapMins Then tooClose = vst.Time_In
        Next
        Dim msg As String = ""
        If maxDoses > 0 AndAlso given >= maxDoses Then
            msg = studName & " has already had the " & given.ToString & " doses a day that '" & freq & "' allows."
        ElseIf tooClose > -1 Then
            msg = studName & " was given this at " & FmtTime(tooClose) & "; '" & freq & "' needs " &
                  BTZ((gapMins / 60).ToString(CultureInfo.InvariantCulture)) & " hours between doses."
        End If
        If msg.Length > 0 AndAlso tellUser Then ShowMsg(msg, "PRN Time Frame")
        Return msg.Length = 0
    End Function

    ''' <summary>
    ''' What remains of a medication in the tracks that are current (MedTrack.Status 2: brought by
    ''' today and not expired), with their adjustment entries; medsStarting gets what those tracks
    ''' started with.
    ''' </summary>
    Public Function CalcMedsRemainingSub(medGen As MedGeneral, ByRef medsStarting As Double) As Double
        Dim remaining As Double = 0
        medsStarting = 0
        For i As Integer = 0 To medGen.Tracking.Count - 1
            If medGen.Tracking(i).Status(Date.Today) = 2 Then
                medsStarting += medGen.Tracking(i).Start_Level
                remaining += medGen.Tracking.Adjusted_Current_Level(i)
            End If
        Next
        Return remaining
    End Function

    ''' <summary>Sets each scheduled medication's current and starting levels from its tracks in the database.</summary>
    Public Sub reCalcMedsRemaining(scheds As clsSchedMeds)
        Dim starting As Double
        For Each sm As clsSchedMed In scheds
            If sm.Med_Key < 0 Then Continue For
            Dim meds As New MedGenerals()
            If meds.Get_Meds(sm.Student_Key, sm.Med_Key, sm.Med_No_Strength, NA_Globals.DBType) > 0 Then
                sm.Current_Level = CDec(CalcMedsRemainingSub(meds(0), starting))
                sm.Start_Level = CDec(starting)
            End If
        Next
    End Sub

    ''' <summary>
    ''' What a support e-mail tells about this site: SQL user ID, active schools, the nurse's name,
    ''' the school's e-mail, the school's name, and "City, State".
    ''' </summary>
    Public Function Get_SchoolInfo() As Collection(Of String)
        Dim rv As New Collection(Of String)
        Dim schls As New Schools()
        Dim usrs As New NA_Users()
        Dim schl As School = If(schls.Get_Schools(DB_Access.School_No) > 0, schls(0), New School)
        Dim usr As NA_User = usrs.Find_Rec(DB_Access.School_No, NA_Globals.NursesInitials)
        rv.Add(Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";"))
        rv.Add(NA_Globals.WhichSchool)
        rv.Add(If(usr Is Nothing, NA_Globals.NursesInitials, usr.User_Name))
        rv.Add(schl.Email)
        rv.Add(schl.School_Name)
        rv.Add(schl.City & ", " & schl.State)
        Return rv
    End Function

#End Region

End Module
