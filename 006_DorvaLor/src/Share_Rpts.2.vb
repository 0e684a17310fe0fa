' Formatting and lookup helpers for the reports: they turn visit logs and special-visit
' measurements into display text, format numbers, ages and column lists, pick the current
' medication record, locate the immunization requirements file, and build parent-phone and
' screener-name strings. Both FmtChgdText overloads collect one TxtNum (text plus revision number)
' per qualifying record and pass that list with rptNo to fmt_TN_Lst, which produces the final
' text. Get_Pain_Scale supplies the collection that the visit-log overload indexes by pain level,
' so its order decides the wording shown. Option Compare Text makes the = comparisons and Select
' Case matches in this module case-insensitive; StartsWith and EndsWith are not affected.
Option Compare Text

Imports System.Windows.Controls
Imports System.Collections.ObjectModel

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns

Partial Public Module Share_Rpts

    Private y As Integer

    ''' <summary>
    ''' Treats the Calc_Age result as a month count and splits it into years and months, so 125
    ''' gives "  Age: 10y, 5m" with two leading spaces.
    ''' </summary>
    Public Function fmtAge(dob As Date) As String
        Dim ag As Integer = Calc_Age(dob, Date.Today)
        Return " " & " " & "Age: " & (ag \ 12).ToString & "y, " & (ag Mod 12).ToString & "m"
    End Function

    ' rptno: 0=original; else=current
    Public Function FmtChgdText(ByRef vsts As Visit_Logs, ByVal fld As String, rptNo As Integer,
                                ByRef painScl As Collection(Of String)) As String
        ' Builds one entry per visit-log record read for the named field, tagged with that
        ' record's Revision_No. An unknown field name still adds an entry, with empty text.
        Dim fId, st As Integer
        Dim vDat As String
        Dim vdats As New List(Of TxtNum)
        ' With rptNo 0, or with at most one record, only the last record in vsts is read;
        ' otherwise every record is read in list order. An empty vsts gives st 0 and the loop body
        ' never runs.
        If rptNo = 0 OrElse vsts.Count <= 1 Then
            st = Math.Max(vsts.Count - 1, 0)
        Else
            st = 0
        End If

        For fId = st To vsts.Count - 1
            vDat = ""
            Dim vst As Visit_Log = vsts(fId)
            Select Case fld.ToUpper
                Case "VISIT_TYPE"
                    vDat = vst.Visit_Type
                Case "VISIT_DATE"
                    ' Dates before 1/3/1900 are treated as unset and show blank.
                    If vst.Visit_Date < #1/3/1900# Then
                        vDat = ""
                    Else
                        ' The visit date is shown for rptNo 0, revision 0 or a single record,
                        ' followed by the change date in brackets when the two differ; other
                        ' revisions show only Last_Changed.
                        If rptNo = 0 OrElse vst.Revision_No = 0 OrElse vsts.Count = 1 Then
                            vDat = vst.Visit_Date.ToString("MM/dd/yy")
                            If vDat <> vst.Last_Changed.ToString("MM/dd/yy") Then
                                vDat &= " [" & vst.Last_Changed.ToString("MM/dd/yy") & "]"
                            End If
                        Else
                            vDat = vst.Last_Changed.ToString("MM/dd/yy")
                        End If
                    End If
                    ' On rptNo 0 a revised record also gets " > " and its change date, even after
                    ' a bracketed one: visit 03/04/21, changed 03/06/21, revision 2 gives
                    ' "03/04/21 [03/06/21] > 03/06/21".
                    If rptNo = 0 AndAlso vst.Revision_No > 0 Then
                        vDat &= " > " & vst.Last_Changed.ToString("MM/dd/yy")
                    End If
                Case "TIME_IN"
                    ' Times below 1 are treated as no time recorded.
                    If vst.Time_In < 1 Then
                        vDat = ""
                    Else
                        vDat = FmtTime(vst.Time_In)
                    End If
                Case "TIME_OUT"
                    If vst.Time_Out < 1 Then
                        vDat = ""
                    Else
                        vDat = FmtTime(vst.Time_Out)
                    End If
                Case "ADMITTED_BY"
                    vDat = Get_NurseName(vst.Admitted_By.Trim).Trim
                    ' Keeps only the text after the first colon of the nurse lookup, so "AB: Name"
                    ' becomes "Name"; a trailing colon leaves blank, and text without a colon is
                    ' kept whole.
                    Dim i1 As Integer = vDat.IndexOf(":"c)
                    If i1 > -1 Then
                        If vDat.Length > i1 + 1 Then
                            vDat = vDat.Substring(i1 + 1).Trim
                        Else
                            vDat = ""
                        End If
                    End If
                Case "RELEASETO"
                    vDat = vst.ReleaseTo
                Case "STUDENT_EXPLANATION"
                    vDat = StripPgmText(vst.Student_Explanation)
                    ' Drops one trailing CRLF (two characters) left after StripPgmText.
                    If vDat.EndsWith(CRLF) Then vDat = vDat.Substring(0, vDat.Length - 2)
                Case "PAIN_LEVEL_IN"
                    ' Pain levels index straight into painScl; levels of 0, below 0 or past the
                    ' end stay blank, so with the default scale "None" is never shown.
                    If vst.Pain_Level_In > 0 AndAlso vst.Pain_Level_In < painScl.Count Then
                        vDat = painScl(vst.Pain_Level_In)
                    End If
                Case "PAIN_LEVEL_OUT"
                    If vst.Pain_Level_Out > 0 AndAlso vst.Pain_Level_Out < painScl.Count Then
                        vDat = painScl(vst.Pain_Level_Out)
                    End If
                Case "TEMPERATURE"
                    ' Readings below 70 are treated as not taken; others show one decimal, so 99
                    ' becomes "99.0".
                    If vst.Temperature < 70 Then
                        vDat = ""
                    Else
                        vDat = vst.Temperature.ToString("#00.0")
                    End If
                Case "NOTES"
                    vDat = RemoveStarredText(vst.Notes).Trim
                    If vDat.EndsWith(CRLF) Then vDat = vDat.Substring(0, vDat.Length - 2)
                Case "SENTFROM"
                    vDat = vst.SentFrom
                Case "CONTACTED"
                    vDat = vst.Contacted
                Case "SHORTDESCRIP"
                    vDat = vst.ShortDescrip.Trim
                    ' The visit document description goes on its own line after the short
                    ' description, or is used alone when the short description is empty.
                    Dim dd As String = Get_VisitDocDescrip(vst.Student_Key, vst.Visit_No, vst.Revision_No)
                    If vDat.Length > 0 AndAlso dd.Length > 0 Then
                        vDat &= CRLF & dd
                    ElseIf dd.Length > 0 Then
                        vDat = dd
                    End If
                Case "VISITRESULT"
                    vDat = vst.VisitResult
                    ' VISITRESULT holds "~"-separated items: one leading and one trailing "~" are
                    ' dropped, doubled separators collapse, and each remaining "~" becomes a line
                    ' break, so "~Rest~~Ice~" ends as "Rest", CRLF, "Ice".
                    If vDat.StartsWith("~") Then vDat = (vDat & " ").Substring(1).Trim
                    If vDat.EndsWith("~") Then vDat = vDat.Substring(0, vDat.Length - 1).Trim
                    vDat = vDat.Replace("~~", "~").Replace("~", CRLF)
            End Select
            ' Every record read adds an entry, even with blank text, so fmt_TN_Lst sees one item
            ' per record.
            vdats.Add(New TxtNum(vDat, vst.Revision_No))
        Next
        Return fmt_TN_Lst(vdats, rptNo)
    End Function

    ''' <summary>
    ''' Unlike the visit-log overload, records are filtered by visit type and, for rptNo 0, by
    ''' revision, and only recognised field names add entries.
    ''' </summary>
    Public Function FmtChgdText(ByRef vsts As Visit_Spcls, ByVal vTyp As String, ByVal fld As String,
                                rptNo As Integer) As String
        ' Returns a string combining the visit_spcls' >fld< values in rev_order,
        '         eliminating duplicates
        '        ( display "1stVal -> 2ndVal -> ..." unless all same)
        ' rptNo: 0=original; else=current (highest rev #)
        Dim fId, curRev As Integer
        Dim vDat As String
        Dim vdats As New List(Of TxtNum)
        Dim isValid As Boolean
        curRev = -1
        ' With rptNo 0 only records carrying the highest Revision_No are used; any other rptNo
        ' leaves curRev at -1 and keeps all revisions.
        If rptNo = 0 Then       ' Get highest (current) rev
            For fId = 0 To vsts.Count - 1
                If curRev < vsts(fId).Revision_No Then curRev = vsts(fId).Revision_No
            Next
        End If

        For fId = 0 To vsts.Count - 1
            vDat = ""
            isValid = False
            Dim vst As Visit_Spcl = vsts(fId)
            If curRev = -1 OrElse curRev = vst.Revision_No Then
                ' Option Compare Text makes this type match case-insensitive.
                If vst.Visit_Type = vTyp Then
                    ' Only the field names listed here set isValid; any other name adds nothing,
                    ' and fmt_TN_Lst then receives an empty list.
                    Select Case fld.ToUpper
                        Case "VITALSIGNS:TEMPERATURE"
                            isValid = True
                            vDat = vst.MoreData2
                        Case "VITALSIGNS:TEMPERATURE2"
                            isValid = True
                            vDat = vst.MoreData
                        Case "VITALSIGNS:BP"
                            isValid = True
                            ' A missing side shows as "-": 120 and 0 give "120 / -", 0 and 80 give
                            ' "- / 80", and both missing gives blank.
                            If vst.Measure_1 > 0 AndAlso vst.Measure_2 > 0 Then
                                vDat = vst.Measure_1.ToString & " / " & vst.Measure_2.ToString
                            ElseIf vst.Measure_1 > 0 Then
                                vDat = vst.Measure_1.ToString & " / " & "-"
                            ElseIf vst.Measure_2 > 0 Then
                                vDat = "-" & " / " & vst.Measure_2.ToString
                            Else
                                vDat = ""
                            End If
                        ' Unlike the FLOW and OXI fields, a zero reading here shows as "0".
                        Case "VITALSIGNS:SYSTOLIC"
                            isValid = True
                            vDat = vst.Measure_1.ToString()
                        Case "VITALSIGNS:DIASTOLIC"
                            isValid = True
                            vDat = vst.Measure_2.ToString()
                        Case "VITALSIGNS:PULSE"
                            isValid = True
                            ' ExtraInfo holds pulse:weight:respirations; appending "::" guarantees
                            ' at least three parts, so "72" yields pulse "72" with blank weight
                            ' and respirations, while "72:150:18" yields 72, 150 and 18.
                            vDat = (vst.ExtraInfo & "::").Split(":"c)(0)
                        Case "VITALSIGNS:RESPIRATIONS"
                            isValid = True
                            vDat = (vst.ExtraInfo & "::").Split(":"c)(2)
                        Case "VITALSIGNS:WEIGHT"
                            isValid = True
                            vDat = (vst.ExtraInfo & "::").Split(":"c)(1)
                        Case "VITALSIGNS:NOTES"
                            isValid = True
                            vDat = RemoveStarredText(vst.Notes).Trim
                        Case "FLOW:PRE"
                            isValid = True
                            ' A zero measurement is shown blank here and in the other FLOW, GLUCO
                            ' and OXI fields that test for "0".
                            vDat = vst.Measure_1.ToString.Trim
                            If vDat = "0" Then vDat = ""
                        Case "FLOW:POST"
                            isValid = True
                            vDat = vst.Measure_2.ToString.Trim
                            If vDat = "0" Then vDat = ""
                        Case "FLOW:NOTES"
                            isValid = True
                            vDat = RemoveStarredText(vst.Notes).Trim
                        Case "GLUCO:INIT"
                            isValid = True
                            vDat = BloodSugar2Text(vst.Measure_1)
                        Case "GLUCO:REPEAT"
                            isValid = True
                            vDat = BloodSugar2Text(vst.Measure_2)
                        Case "GLUCO:KETONES"
                            isValid = True
                            vDat = vst.ExtraInfo
                        Case "GLUCO:CARBS"
                            isValid = True
                            vDat = vst.MoreData.Trim
                            If vDat = "0" Then vDat = ""
                        Case "GLUCO:NOTES"
                            isValid = True
                            vDat = RemoveStarredText(vst.Notes).Trim
                        ' For OXI the initial reading comes from Measure_2 and the pulse from
                        ' Measure_1, while the repeat reading and respirations are text in
                        ' MoreData and ExtraInfo.
                        Case "OXI:INIT"
                            isValid = True
                            vDat = vst.Measure_2.ToString.Trim
                            If vDat = "0" Then vDat = ""
                        Case "OXI:REPEAT"
                            isValid = True
                            vDat = vst.MoreData.Trim
                            If vDat = "0" Then vDat = ""
                        Case "OXI:RESPIRATIONS"
                            isValid = True
                            vDat = vst.ExtraInfo.Trim
                            If vDat = "0" Then vDat = ""
                        Case "OXI:PULSE"
                            isValid = True
                            vDat = vst.Measure_1.ToString.Trim
                            If vDat = "0" Then vDat = ""
                        Case "OXI:NOTES"
                            isValid = True
                            vDat = RemoveStarredText(vst.Notes).Trim
                    End Select
                    ' Matching records are added in vsts order with their Revision_No.
                    If isValid Then vdats.Add(New TxtNum(vDat, vst.Revision_No))
                End If
            End If
        Next
        Return fmt_TN_Lst(vdats, rptNo)
    End Function

    ''' <summary>
    ''' Formats a number (xxx xxx x nn) to include commas to separate each 3 integer digits
    '''            and to include any decimal digits.  A negative number is reformatted unless negIsValid is false.
    ''' </summary>
    ''' <param name="num">A number (xxx.xxx).</param>
    ''' <param name="negIsValid">Optional: If false, a negative number is returned as ""; true or omitted, a negative number is validated.</param>
    ''' <returns>(-)xx,xxx.xxx</returns>
    Public Function FmtNumber(num As Double, Optional ByVal negIsValid As Boolean = True) As String
        ' A negative number is formatted as its absolute value and the sign is put back at the
        ' end, so -1234 gives "-1,234"; with negIsValid False it returns blank.
        Dim isNeg As Boolean = num < 0
        If isNeg Then
            If Not negIsValid Then Return ""
            num = Math.Abs(num)
        End If
        ' Commas are inserted into the default ToString text, so the decimal part keeps whatever
        ' digits ToString produced.
        Dim ns As String = num.ToString
        If ns.StartsWith(".") Then
            ns = "0" & ns
        ElseIf num >= 1000 Then
            ' From the decimal point, or the end when there is none, a comma goes in every three
            ' digits leftward while more than three remain: 1234567.5 becomes "1234,567.5", then
            ' "1,234,567.5". Values below 1000 are left as they are.
            Dim i1 As Integer = ns.IndexOf(".", StringComparison.InvariantCultureIgnoreCase)
            If i1 = -1 Then i1 = ns.Length
            Do While i1 > 3
                i1 -= 3
                ns = ns.Substring(0, i1) & "," & ns.Substring(i1)
            Loop
        End If
        If isNeg Then ns = "-" & ns
        Return ns
    End Function

    ''' <summary>Function param strings should be preset with Text_Functions.StrDeb()</summary>
    ''' <param name="num">A string beginning with a number (xxx.xxx).</param>
    Public Function FmtNumber(num As String) As String
        ' Only the leading number is reformatted and the rest of the text is kept; blank input
        ' returns blank, and text without a leading number comes back trimmed but otherwise
        ' unchanged.
        Dim ns As String = num.Trim
        If ns.Length = 0 Then Return ""
        Dim v1 As String = GetLeadingNos(ns, True)
        If v1.Length > 0 Then
            ' The leading part goes through ParseDbl with 0 as fallback and then the Double
            ' overload, so if GetLeadingNos returns "12500" from "12500 units", the result is
            ' "12,500 units".
            v1 = FmtNumber(ParseDbl(v1, 0))
            ns = v1 & RemoveLeadingNos(ns, True)
        End If
        Return ns
    End Function


    ''' <summary>Return a list containing column names from a provided sql SELECT or ORDER BY clause.</summary>
    ''' <param name="sqlClause"></param>
    Public Function Get_ColumnList(ByVal sqlClause As String) As List(Of String)
        ' Without directions, each column keeps only the text before its first space.
        Return Get_ColumnList(sqlClause, False)
    End Function

    ''' <summary>Return a list containing column names from a provided sql SELECT or ORDER BY clause.</summary>
    ''' <param name="sqlClause"></param>
    ''' <param name="withDirex">True includes col directions</param>
    Public Function Get_ColumnList(ByVal sqlClause As String, ByVal withDirex As Boolean) As List(Of String)
        Dim ans As New List(Of String)
        Dim tmp1, curChar, curAns As String
        Dim i As Integer
        Dim flg As Boolean
        sqlClause = StrDeb(sqlClause)
        ' The keyword test uses an upper-cased copy, and prefixes are cut by length: "SELECT" is 6
        ' characters, "DISTINCT" and "ORDER BY" are 8, and TrimStart removes the following space.
        tmp1 = sqlClause.ToUpper
        If tmp1.StartsWith("SELECT ") Then
            sqlClause = sqlClause.Substring(6).TrimStart()
            If sqlClause.ToUpper.StartsWith("DISTINCT ") Then sqlClause = sqlClause.Substring(8).TrimStart()
        ElseIf tmp1.StartsWith("ORDER BY ") Then
            sqlClause = sqlClause.Substring(8).TrimStart()
        End If
        ' Spaces beside commas are removed so they do not end a column name early, and a trailing
        ' comma is added so the loop also adds the last column.
        sqlClause = sqlClause.Replace(", ", ",").Replace(" ,", ",") & ","
        curAns = ""
        flg = True
        ' Each comma ends a column, skipping empty ones. Without withDirex the first space stops
        ' collection until the next comma, so "ORDER BY Last_Name DESC, First_Name" gives
        ' Last_Name and First_Name; with it, "Last_Name DESC" and "First_Name".
        For i = 0 To sqlClause.Length - 1
            curChar = sqlClause.Substring(i, 1)
            If curChar = "," Then
                If curAns.Length > 0 Then ans.Add(curAns)
                curAns = ""
                flg = True

            ElseIf curChar = " " AndAlso Not withDirex Then
                flg = False
            Else
                If flg Then curAns &= curChar
            End If
        Next

        Return ans
    End Function

    ''' <summary>
    ''' Returns a string derived from the selected items in the listbox (w/o enclosing <>s),
    ''' </summary>
    ''' <param name="lb_ctrl">The listbox to be used to create the string</param>
    ''' <param name="txt_ctrl">Option textctrls whose entries are to be appended to the listbox entries.</param>
    Public Function Get_Combined_Text(ByRef lb_ctrl As ListBox, ByRef txt_ctrl As TextBox) As String
        ' The trimmed text box entry is appended straight after the list box selections, with no
        ' separator.
        Return Get_lst_Selections(lb_ctrl) & txt_ctrl.Text.Trim
    End Function
    ''' <summary>
    ''' Each checked item is wrapped in brackets and the trimmed text appended, so checked "Fever"
    ''' and "Cough" with text " tired " give "[Fever][Cough]tired".
    ''' </summary>
    Public Function Get_Combined_Text(ByRef sl As dispSimpleList, ByRef txt_ctrl As TextBox) As String
        Dim ans As String = ""
        For i = 0 To sl.Count - 1
            If sl(i).IsChecked Then
                ans &= "[" & sl(i).ToString & "]"
            End If
        Next
        ans &= txt_ctrl.Text.Trim
        Return ans
    End Function
    ''' <summary>
    ''' Chooses among records matching both medKey and medNo. A match replaces ans outright while
    ''' ans has Student_Key below 1 or no tracking parts; after that, the tracking parts of each
    ''' later match decide. No match returns a new empty MedGeneral.
    ''' </summary>
    Public Function Get_Current_Med(ByRef Medz As MedGenerals, medKey As Integer, medNo As Integer) As MedGeneral
        ' curDate starts before any real date, so the first part with a future expiration always
        ' qualifies; later parts replace it only with an earlier expiration, so one expiring in 10
        ' days beats one expiring in 30.
        Dim curDate As Date = #1/1/1900#
        Dim Tk_indx As Integer
        Dim Saved_Indx As Integer
        Dim surrogateIdx As Integer
        Dim ans As New MedGeneral
        ' see if Med_No matches
        surrogateIdx = -1
        For i = 0 To Medz.Count - 1
            With Medz(i)
                If .Med_Key = medKey AndAlso .Med_No = medNo Then
                    If ans.Student_Key < 1 Then
                        ans = Medz(i)
                        Saved_Indx = 0
                    ElseIf ans.Tracking.Count = 0 Then
                        ans = Medz(i)
                        Saved_Indx = 0
                    Else
                        ' See if there are any tracking parts that aren't usable
                        For Tk_indx = 0 To .Tracking.Count - 1
                            With .Tracking(Tk_indx)
                                ' see if part is out of date
                                If .Current_Level = 0 AndAlso .Start_Level = 0 AndAlso
                                    .Expiration_Date < #1/3/1900# Then
                                    ' part was missing valid expiration date
                                    ans = Medz(i)
                                    ' A part with both levels at 0 and an expiration before
                                    ' 1/3/1900 selects this record and sets curDate to that old
                                    ' date, so any later future-dated part will replace it.
                                    curDate = .Expiration_Date
                                    Saved_Indx = i
                                Else
                                    If .Current_Level = 0 AndAlso .Start_Level = 0 AndAlso
                                                .Expiration_Date > Date.Today Then
                                        ' valid expiration date
                                        If .Expiration_Date < curDate OrElse curDate < Date.Today Then
                                            ans = Medz(i)
                                            curDate = .Expiration_Date
                                            Saved_Indx = i
                                            ' Continue For moves to the next tracking part of the
                                            ' same record, skipping the surrogate assignment
                                            ' below.
                                            Continue For
                                        End If
                                    End If
                                    ' see if part amt remaining is greater than zero but expiration was in past
                                    If .Current_Level > 0 Then
                                        ' there is a Medication Amt left, check exp date
                                        If .Expiration_Date > Date.Today Then
                                            If .Expiration_Date < curDate OrElse curDate < Date.Today Then
                                                ans = Medz(i)
                                                curDate = .Expiration_Date
                                                Saved_Indx = i
                                                Continue For
                                            End If
                                        End If
                                        ' Any part not chosen above, whether it has amount left
                                        ' with a past or later expiration or has none, marks this
                                        ' record as the surrogate; the last such record wins.
                                        surrogateIdx = i
                                    Else
                                        surrogateIdx = i
                                    End If
                                End If
                            End With
                        Next
                    End If
                End If
            End With
        Next

        ' Now, see if >ans< has any tracking data that would return 0
        '      and whether some other part still has a Medication Amount
        If Saved_Indx = 0 And surrogateIdx > -1 Then
            ' When Saved_Indx is still 0 and a surrogate was recorded, the surrogate record
            ' replaces the answer.
            ans = Medz(surrogateIdx)
        End If
        Return ans

    End Function
    Public Function Get_Current_MedPart(ByRef MG As MedGenerals, medKey As Integer, medNo As Integer) As MedGeneral
        Dim idx As Integer
        ' The part number is the integer quotient of medNo by 10000, so medNo 30007 looks for
        ' Med_No 3; the first matching record is returned, or a new empty MedGeneral when none
        ' matches.
        Dim medPrt As Short = medNo \ 10000
        Dim ans As New MedGeneral
        For idx = 0 To MG.Count - 1
            With MG(idx)
                If .Med_Key = medKey AndAlso .Med_No = medPrt Then
                    ans = MG(idx)
                    Exit For
                End If
            End With
        Next
        Return ans
    End Function

    Public Function Get_ImmReqs_FN(ByVal StateCode As String) As String
        Dim lsSrc As Short
        Dim strm, fnm, ext, app_pth As String
        With DB_Access
            ' Reads the Global ImmReqsFile setting with "[State]" as the default; a blank value,
            ' or one still containing "[", falls back to "Imms4" plus the trimmed state code.
            lsSrc = INILists.GetSource("Global:ImmReqsFile")
            strm = .Get_from_Lists(lsSrc, "Global", "ImmReqsFile", "[State]")
        End With

        If strm.Trim.Length = 0 OrElse strm.Contains("[") Then strm = "Imms4" & StateCode.Trim
        ' A name without an extension gets ".ini", and a base name not ending in "4" gets "4"
        ' added before the extension.
        If IO.Path.GetExtension(strm).Trim.Length = 0 Then strm &= ".ini"
        If naTrace Then Logit.LogMulti("Share_Rpts.Get_ImmReqs_FN: Original filename=" & strm)
        fnm = ""
        ext = ""
        Split_FnExt(strm, fnm, ext)
        If Not fnm.EndsWith("4") Then
            strm = fnm & "4." & ext
        End If
        ' prefer state-related file; then generic file.

        ' First, check for nav_app
        strm = AppPath_pgm & strm
        If naTrace Then Logit.LogMulti("Share_Rpts.Get_ImmReqs_FN: First search filename=" & strm)
        ' Search order is the configured name in the program folder, then its AuxFiles subfolder,
        ' then the state-specific Imms4 name, then ImmsGeneric.ini, each also tried under
        ' AuxFiles; blank is returned when none exists.
        If Not IO.File.Exists(strm) Then
            app_pth = AddSubDir(strm, "AuxFiles")
            If IO.File.Exists(app_pth) Then
                strm = app_pth
            Else

                strm = AppPath_pgm & "Imms4" & StateCode.Trim & "4.ini"
                If naTrace Then Logit.LogMulti("Share_Rpts.Get_ImmReqs_FN: Second search filename=" & strm)
                If Not IO.File.Exists(strm) Then
                    app_pth = AddSubDir(strm, "AuxFiles")
                    If IO.File.Exists(app_pth) Then
                        strm = app_pth
                    Else
                        strm = AppPath_pgm & "ImmsGeneric.ini"
                        If naTrace Then Logit.LogMulti("Share_Rpts.Get_ImmReqs_FN: Last search filename=" & strm)
                        If Not IO.File.Exists(strm) Then
                            app_pth = AddSubDir(strm, "AuxFiles")
                            If IO.File.Exists(app_pth) Then
                                strm = app_pth
                            Else
                                If naTrace Then Logit.LogMulti("Share_Rpts.Get_ImmReqs_FN: No filename located")
                                strm = ""
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return strm
    End Function

    Public Function Get_Pain_Scale() As Collection(Of String)
        Dim ans As New Collection(Of String)
        ' Entries come from the Pain_Scale INI list; when it yields none, five defaults are used,
        ' indexed 0 (None) to 4 (Severe), which FmtChgdText reads by pain level.
        col_Load_from_INI(INILists.GetSource("Pain_Scale"), ans, "Pain_Scale")
        If ans.Count = 0 Then
            ans.Add("None")
            ans.Add("Slight")
            ans.Add("Moderate")
            ans.Add("Substantial")
            ans.Add("Severe")
        End If
        Return ans
    End Function

    Public Function Get_Parent_Phones(stud_key As Integer) As String
        Dim sql, strm, ans As String
        Dim obj As ContLinks
        Dim cLk As ContLink
        Dim i1, i2 As Integer
        obj = New ContLinks
        ' Only the student's Mother, Father and Guardian links are loaded.
        sql = "Source_Key = " & stud_key.ToString
        sql &= " And Source_Type = 'S'"
        sql &= " And Contact_Type In('Mother', 'Father', 'Guardian')"
        i2 = obj.Load_col(sql, True) ' gets list of contLinks for the student
        obj.Sort(4)     ' sort by contact type
        ans = ""
        For i1 = 0 To obj.Count - 1
            cLk = obj(i1)
            ' Each contact becomes one line: full name, type in brackets, then each non-blank
            ' phone tagged (H), (W) or (C). Lines are joined by CRLF with none trailing, and no
            ' contacts give blank.
            strm = cLk.ContactData.FullName(True) & " [" & cLk.Contact_Type & "]"
            If cLk.ContactData.Home_Phone.Trim.Length > 0 Then strm &= "   " & cLk.ContactData.Home_Phone & "(H)"
            If cLk.ContactData.Office_Phone.Trim.Length > 0 Then strm &= "   " & cLk.ContactData.Office_Phone & "(W)"
            If cLk.ContactData.Cell_Phone.Trim.Length > 0 Then strm &= "   " & cLk.ContactData.Cell_Phone & "(C)"
            If i1 > 0 Then ans &= CRLF
            ans &= strm
        Next

        Return ans
    End Function

    Public Function Get_Screener_Name(ByRef scrn As Screening, cur_Schl As Short) As String
        ' allowBlank defaults to False, so a failed lookup falls back to the initials.
        Return Get_Screener_Name(scrn, cur_Schl, False)
    End Function
    ''' <summary>
    ''' Looks up the user name from the screening's initials and school number.
    ''' </summary>
    Public Function Get_Screener_Name(ByRef scrn As Screening, cur_Schl As Short, allowBlank As Boolean) As String
        Dim ans, inits As String

        inits = scrn.Administered_By.Trim
        Dim sSch As Short = scrn.School_No
        ' A school number outside 1 to 999 is replaced by the current school.
        If sSch < 1 OrElse sSch > 999 Then sSch = cur_Schl
        ' Blank initials take the local school's nurse initials, but only when the screening has
        ' no school or the current one, and the current school is the local school.
        If inits.Length = 0 Then
            If scrn.School_No < 1 OrElse cur_Schl = scrn.School_No Then
                If cur_Schl = Lcl_School.School_No Then
                    inits = Lcl_School.Nurse_Initials
                    sSch = Lcl_School.School_No
                End If
            End If
        End If
        ' When the lookup gives no name and allowBlank is False, the initials themselves are
        ' returned, which may be blank.
        ans = All_Users.Find_Rec_Anywhere(sSch, inits).User_Name
        If ans.Length = 0 AndAlso Not allowBlank Then
            ans = inits
        End If
        Return ans

    End Function

End Module
