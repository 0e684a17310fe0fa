Option Compare Text

Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Input
Imports System.Drawing.Printing
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc

Partial Public Module Share_Rpts

    '-------------------------------------------------------------------------------------------------------------
    '   If focus has moved from a parent to one of its children, do not report it as having lost focus.
    '   This is important, if the lv_focus procedure is clearing other controls found in the Brushes
    '   directory, because the brush should be changed only if the item has truly lost focus.
    '
    '   Returns True, if the sender no longer has focus.
    '-------------------------------------------------------------------------------------------------------------
    Public Function lv_HasLostFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) As Boolean

        Dim tb_old As Control, tb_new As Control

        'Get both controls
        tb_new = TryCast(e.NewFocus, Control)
        ' Focus moving to nothing, or to something that is not a Control, counts as lost.
        If tb_new Is Nothing Then Return True
        tb_old = TryCast(sender, Control)
        If tb_old Is Nothing Then Return True

        ' An unnamed control is replaced by its nearest ListView ancestor; with none, focus counts
        ' as lost.
        If tb_new.Name.Trim.Length = 0 Then

            'No name, could be a child (TextBlock). Ensure its parent is not tb_old.
            Dim dpParnt As UIElement = TryCast(VisualTreeHelper.GetParent(tb_new), UIElement)
            While Not dpParnt Is Nothing
                ' Matched by type name, so any class whose name ends in "ListView" qualifies.
                If dpParnt.GetType.ToString.EndsWith("ListView") Then
                    tb_new = TryCast(dpParnt, Control)
                    Exit While
                End If
                dpParnt = DirectCast(VisualTreeHelper.GetParent(dpParnt), UIElement)
            End While
            If dpParnt Is Nothing Then Return True

        End If

        ' Controls are compared by Name, so a different control with the same name counts as still
        ' focused.
        If tb_new.Name = tb_old.Name Then Return False

        Return True

    End Function

    '-------------------------------------------------------------------------------------------------------------
    '   Perform listitem processing when a navigation key is pressed and the throughput changes the highlighted
    '   item.
    '-------------------------------------------------------------------------------------------------------------
    Public Sub lv_Process_NavigationKeys(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)

        Dim li As Integer, lv As ListView
        Dim lvi As Object

        lv = sender

        ' On an empty list the key is not marked handled, so the ListView's own handling still
        ' runs.
        If lv.Items.Count = 0 Then Return

        ' This is -1 when nothing is selected: Up then beeps and Down selects the first item.
        li = lv.SelectedIndex

        If e.Key = Key.Up Then
            'Select the previous item
            If li <= 0 Then
                SoundBeep()
                e.Handled = True
                Return
            End If
            li -= 1


        ElseIf e.Key = Key.Down Then
            'Select the next item
            If li >= lv.Items.Count - 1 Then
                SoundBeep()
                e.Handled = True
                Return
            End If
            li += 1

        ElseIf e.Key = Key.PageUp Then
            'Select the item 10 lines above the current item
            If li <= 10 Then
            ' Ten or fewer rows from the top goes to the first item; e.g. index 15 goes to 5.
            li = 0
            Else
                li = li - 10
            End If

        ElseIf e.Key = Key.PageDown Then
            'Select the item 10 lines below the current item
            If li >= lv.Items.Count - 10 Then
                ' With 25 items, index 15 or more jumps to the last item, 24; index 5 moves to 15.
                li = lv.Items.Count - 1
            Else
                li = li + 10
            End If

        ElseIf e.Key = Key.Home Then
            'Select the first item
            li = 0

        ElseIf e.Key = Key.End Then
            'Select the last item
            li = lv.Items.Count - 1

        Else
            ' Other keys are left unhandled so normal processing continues.
            Exit Sub
        End If

        lv.SelectedIndex = li
        With lv
            lvi = .SelectedItem
            ' Also sets IsSelected on the bound item, for the item types lvItem_Set knows.
            lvItem_Set(lvi)
            .SelectedItem = lvi
            .ScrollIntoView(lv.SelectedItem)
        End With

        ' Marking the key handled stops the ListView from moving the selection a second time.
        e.Handled = True

    End Sub

    '----------------------------------------------------------------------------------------
    '	Processes a navigation key.
    '----------------------------------------------------------------------------------------
    Public Sub lv_Scroll2Index(ByVal lv As ListView, ByVal indx As Integer)

        If lv.Items.Count <= 0 Then Return

        ' Out-of-range indexes are clamped, e.g. -3 gives 0, and 9 in a 5-item list gives 4. Only
        ' scrolls; the selection is unchanged.
        If indx < 0 Then
            indx = 0
        ElseIf indx >= lv.Items.Count Then
            indx = lv.Items.Count - 1
        End If

        lv.ScrollIntoView(lv.Items(indx))

    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   The parm, "lvi", gets loaded from lv.SelectedItem or e.ClickedItem, so it is whatever lv binds to.
    '
    '       OTCdisp            bound to lv1_OTCcodes
    '       NAV4_DBAcc.dispSimpleItem   multiple listviews
    '       ListViewItem       bound to frmDistribute_OTCs.vb
    '------------------------------------------------------------------------------------------------------------
    Public Sub lvItem_Set(ByRef lvi As Object)

        If TypeOf lvi Is NAV4_DBAcc.dispSimpleItem Then
            With DirectCast(lvi, NAV4_DBAcc.dispSimpleItem)
                .IsSelected = True
            End With
        ElseIf TypeOf lvi Is ListViewItem Then
            DirectCast(lvi, ListViewItem).IsSelected = True
        End If

    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   This routine is in response to the MouseLeftButtonUp event in a textbox. When the user clicks in a
    '   textbox, this event is reported to sender without the text cursor being moved to that position. When a
    '   textbox has just gotten the focus itself, this event is reported BEFORE getting the focus.
    '
    '   This routine looks in two places to determine if this is a first click to get the focus. If so, the
    '   entire contents of the box are selected. If not, the caret is repositioned to the location clicked on.
    '------------------------------------------------------------------------------------------------------------
    Public Sub MouseClickInTextbox(ByRef txtBox As System.Windows.Controls.TextBox)

        Static t_LastName As String = ""
        Static li_LastSeconds As Integer = -99

        Static ld_recurse As Boolean
        Dim li_caret As Integer, li_elapsed As Integer
        Dim li_last As Integer, li_next As Integer


        ' Select can raise events that call back in here; the flag drops those nested calls.
        If ld_recurse Then Return

        Try
            ld_recurse = True

            'Locate caret position
            li_caret = txtBox.CaretIndex

            ' Only acts when the caret sits at or past the end of the text; a click inside
            ' existing text leaves the caret where it landed.
            If txtBox.Text.Length <= li_caret Then
                If txtBox.AcceptsReturn Then

                    txtBox.Select(li_caret, 0)

                Else

                    'Get ellapsed seconds since last click
                    li_elapsed = DateTime.Now.Second * 1000 + DateTime.Now.Millisecond

                    'Check if two clicks within range have occurred
                    li_last = (li_LastSeconds + 150) Mod 60000
                    li_next = (li_LastSeconds + 1500) Mod 60000
                    ' Times are milliseconds within the current minute, wrapped by Mod 60000. A
                    ' second click on the same named box between 150 and 1500 ms after the
                    ' previous call puts the caret at the end instead of selecting all. E.g. a
                    ' last call at 12,300 gives a window of 12,450 to 13,800.
                    If t_LastName = txtBox.Name AndAlso If(li_last < li_next, li_last < li_elapsed AndAlso li_next > li_elapsed, li_last < li_elapsed OrElse li_next > li_elapsed) Then

                        'Within range, put the cursor after the last char rather than select all text
                        txtBox.Select(li_caret, 0)

                    Else

                        ' li_caret equals the text length here, so this selects the whole
                        ' contents.
                        txtBox.Select(0, li_caret)

                    End If

                End If
            End If


        Catch ex As Exception
            Put2File("Share_Rpts.MouseClickInTextbox: [" & txtBox.Name & "] Error - " & ex.Message)

        Finally
            ' Runs on every call, even when nothing was selected or an error was logged, so the
            ' next click is always timed from this one. These statics are shared by every textbox
            ' that calls here.
            t_LastName = txtBox.Name
            li_LastSeconds = DateTime.Now.Second * 1000 + DateTime.Now.Millisecond
            ld_recurse = False

        End Try

    End Sub


    '------------------------------------------------------------------------------------------------------------
    '   Splits inpstr at the first hyphen, e.g. "5 - 10" gives out1 = "5" and out2 = "10". Without a hyphen,
    '   out1 gets the whole trimmed input. "Sort only", "Exists" and "Has any..." give two empty outputs.
    '------------------------------------------------------------------------------------------------------------
    Public Sub ParseBetween(ByVal inpstr As String, ByRef out1 As String, ByRef out2 As String)

        Dim li As Integer

        out1 = ""
        out2 = ""

        If inpstr.Trim.Length = 0 Then Return

        ' With Option Compare Text these "=" tests ignore case. StartsWith("Has any") still
        ' matches case as written.
        If inpstr = "Sort only" OrElse inpstr = "Exists" OrElse inpstr.StartsWith("Has any") Then Return

        ' "[Not]" is dropped before splitting, e.g. "[Not] 5 - 10" gives "5" and "10".
        inpstr = inpstr.Replace("[Not]", "")

        ' The first hyphen splits, so "-5" gives out1 = "" and out2 = "5".
        li = inpstr.IndexOf("-"c)

        If li = -1 Then
            out1 = inpstr.Trim
            Return
        End If

        out1 = inpstr.Substring(0, li).Trim
        ' A trailing hyphen, as in "5 -", leaves out2 empty.
        If li < inpstr.Length - 1 Then
            out2 = inpstr.Substring(li + 1).Trim
        End If

    End Sub

    '-------------------------------------------------------------------------------------------
    '   Evaluates a vision result for the right, left and combined eyes against the vision limit.
    '-------------------------------------------------------------------------------------------
    Public Function Passed_Vision(ByVal inp_result As String, ByVal dob As Date) As Integer
        Dim scrn_vision As Integer = 0
        ' A scrn_vision of 0 makes the main overload fetch the school's limit.
        Return Passed_Vision(inp_result, dob, scrn_vision)
    End Function
    Public Function Passed_Vision(ByVal inp_result As String, ByVal dob As Date, ByRef scrn_vision As Integer) As Integer

        Static datUndefinedDOB As Date

        'returns 0 for "did not yet pass", 1 = "OK_1rtry", 2 = "OK_2rtry", 3 = "2 separate incidents", 4 = "OK-1 insitu", 
        '        5 = "OK-2 insitu", 6 = "ok-3 insitu"

        Dim right_result As String = ""
        Dim left_result As String = ""
        Dim combined_res As String = ""
        Dim val1, val2, val3 As Integer
        Dim limit As Integer = 0

        ' Set once, on the first call, to five years before that day, and never refreshed while
        ' the program runs. A birth date on or before it takes the scrn_vision branch; a later one
        ' uses the fixed 40.
        If datUndefinedDOB < #1/3/1900# Then datUndefinedDOB = Date.Today.AddYears(-5)

        If scrn_vision = 0 Then scrn_vision = Get_AbnVisionLimit()    'Use field, vision_screening_value in School table
        VisionParse(inp_result, right_result, left_result, combined_res)
        val1 = Get_AbnVisionLimit(right_result)
        If val1 < 1 Then
            'No value. Check if there is a dash or FAIL in the string to infer normal or abnormal.
            If right_result.StartsWith("-") OrElse right_result.ToUpper.Contains("FAIL") Then
                ' A missing value is placed one below or one above scrn_vision so it falls on the
                ' intended side of the "<= scrn_vision" tests. E.g. with a limit of 30, "FAIL"
                ' becomes 29 and a blank becomes 31.
                val1 = scrn_vision - 1
            Else
                val1 = scrn_vision + 1
            End If
        End If

        val2 = Get_AbnVisionLimit(left_result)
        If val2 < 1 Then
            'No value. Check if there is a dash or FAIL in the string to infer normal or abnormal.
            If left_result.StartsWith("-") OrElse left_result.ToUpper.Contains("FAIL") Then
                val2 = scrn_vision - 1
            Else
                val2 = scrn_vision + 1
            End If
        End If

        val3 = Get_AbnVisionLimit(combined_res)
        If val3 < 1 Then
            'No value. Check if there is a dash or FAIL in the string to infer normal or abnormal.
            If combined_res.StartsWith("-") OrElse combined_res.ToUpper.Contains("FAIL") Then
                val3 = scrn_vision - 1
            Else
                val3 = scrn_vision + 1
            End If
        End If

        If IsDBNull(dob) OrElse dob <= datUndefinedDOB Then
            ' Left adds 2, right adds 1, and the combined test below adds 4. E.g. right and
            ' combined at or under the limit give 1 + 4 = 5.
            If val2 <= scrn_vision Then
                limit = 2
                If val1 <= scrn_vision Then limit += 1
            Else
                If val1 <= scrn_vision Then limit = 1
            End If

        Else
            ' When both are over 40, a gap of 50 or more decides the try. E.g. 100 and 50 give 1,
            ' 50 and 100 give 2, 60 and 80 give 0.
            If val1 > 40 AndAlso val2 > 40 Then
                If val1 - val2 >= 50 Then
                    limit = 1    'Passed on 1st try
                ElseIf val2 - val1 >= 50 Then
                    limit = 2    'Passed on 2nd try
                Else
                    limit = 0    'Not passed
                End If
            Else
                If val1 <= 40 AndAlso val2 <= 40 Then
                    limit = 3    'Screened on separate occasions and passed both times
                ElseIf val1 <= 40 Then
                    limit = 1    'Passed on 1st try
                ElseIf val2 <= 40 Then
                    limit = 2    'Passed on 2nd try
                End If
            End If
        End If

        ' The combined value is tested against scrn_vision in both branches, so the result ranges
        ' from 0 to 7.
        If val3 <= scrn_vision Then limit += 4

        Return limit
    End Function

    Public Sub Put2LogFile(ByVal txt As String)
        'Logging to local file will not throw a popup in read-only environment.
        'Write to this file only if NAVTrace is True.

        If naTrace AndAlso txt.Length > 0 Then Logit.LogMulti(txt)
    End Sub

    '-----------------------------------------------------------------------------------
    'Remove duplicate screenings found in the Screening list.
    '-----------------------------------------------------------------------------------
    Public Sub RemoveDups_Screenings(ByRef scrns As Screenings)

        Dim indx As Integer, dupChk As String
        Dim dupArray As New List(Of String)

        ' Walks backwards so RemoveAt never shifts an index still to be visited. The copy with the
        ' highest index is kept and earlier copies are dropped.
        For indx = scrns.Count - 1 To 0 Step -1

            'Key fields will be Student, Type, Date, & Measure.
            With scrns(indx)
                ' Type and measure are upper-cased and the date keeps only the day. Screenings
                ' that differ only in letter case or time of day count as duplicates, e.g. key
                ' "123|HEARING|20190805|PASS".
                dupChk = .Student_Key.ToString & "|"
                dupChk &= .Screening_Type.ToUpper & "|"
                dupChk &= .Screening_Date.ToString("yyyyMMdd") & "|"
                dupChk &= .Screening_Measure.ToUpper
            End With

            'See if it already exists
            If dupArray.Contains(dupChk) Then
                scrns.RemoveAt(indx)
            Else
                'Does not yet exist
                dupArray.Add(dupChk)
            End If

        Next indx

    End Sub

    '-------------------------------------------------------------------------------------------------
    '	Remove the first digits and the first decimal point from txt.  If commas are allowed in
    '   the string, removeCommas = True.
    '-------------------------------------------------------------------------------------------------
    Public Function RemoveLeadingNos(ByVal txt As String, ByVal removeCommas As Boolean) As String

        Dim i As Integer
        Dim ObjStr As String
        Dim PntFnd As Boolean = False

        ObjStr = txt.Trim()
        If ObjStr.Length = 0 Then
            Return ""
        End If

        'Leading negative number
        If ObjStr.StartsWith("-") Then
            If ObjStr.Length = 1 Then
                Return ObjStr
            End If
            ObjStr = ObjStr.Substring(1).Trim()
        End If

        Dim txtLen As Integer = ObjStr.Length
        ObjStr = ObjStr & "~"   'Append a char so end of str can be detected.

        ' Bounded by the original length, so the "~" is never consumed and the final Substring
        ' always strips it.
        For i = 0 To txtLen - 1
            Select Case ObjStr.Substring(0, 1)
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    ObjStr = ObjStr.Substring(1)
                Case "."
                    ' A second point stops removal, e.g. "1.2.3" gives ".3".
                    If PntFnd Then Exit For   'Two periods in string
                    PntFnd = True
                    ObjStr = ObjStr.Substring(1)
                Case ","
                    ' E.g. "1,000 ml" gives " ml" when removeCommas is True and ",000 ml" when
                    ' False.
                    If Not removeCommas Then Exit For
                    ObjStr = ObjStr.Substring(1)
                Case Else
                    Exit For
            End Select
        Next i

        ' The remainder is not trimmed, e.g. "12.5 mg" gives " mg".
        Return ObjStr.Substring(0, ObjStr.Length - 1)

    End Function

    '================================================================================================================
    '   Do not include screening notes after *****
    '================================================================================================================
    Public Function RemoveStarredText(ByVal srcTxt As String) As String

        Dim off As Integer
        Dim rslt As String

        off = srcTxt.IndexOf("*****")

        If off = -1 Then
            Return srcTxt
        ElseIf off > 0 Then
            rslt = srcTxt.Substring(0, off)
            If rslt.EndsWith(Convert.ToChar(10)) Then
                If rslt.EndsWith(Convert.ToChar(13) & Convert.ToChar(10)) Then
                    rslt = rslt.Substring(0, rslt.Length - 2)
                Else
                    rslt = rslt.Substring(0, rslt.Length - 1)
                End If
            ElseIf rslt.EndsWith(Convert.ToChar(13)) Then
                If rslt.EndsWith(Convert.ToChar(10) & Convert.ToChar(13)) Then
                    rslt = rslt.Substring(0, rslt.Length - 2)
                Else
                    rslt = rslt.Substring(0, rslt.Length - 1)
                End If
            End If
            Return rslt
        Else
            Return ""
        End If

    End Function

    Public Function ReplaceBookmarks(ByRef txt As String, ByRef StudRec As Student) As String
        Return ReplaceBookmarks(txt, StudRec, "")
    End Function
    Public Function ReplaceBookmarks(ByRef txt As String, ByRef StudRec As Student, scrnData As String) As String

        '=========================================================================================================================
        'Possible bookmarks:
        '	 <FullName_FF>, <FullName>, <DOB>, <Grade>, <Age>, <Student_ID>, <StudentAddress>, <ParentPhones>,
        '    <SchoolName>, <NurseName>, <Fax>, <TodaysDate>, <ScreeningData>, <ImmsNeeded>, <RemoveText>
        '
        '	Unique - all proposed bookmarks in one place.
        '   Extra input parm, scrnData. Optional here. Required in adding a screening notice.
        '
        '   Tests
        '       "Text to <remoteText>think<provider> <about> and here <TeacherName_FF>, <TodaysDate>.  "
        '       "Tuberculosis Testing: PPD test required 8/6/19. PPD test given 8/5/19.  Result: 00"
        '       "Tuberculosis Testing: PPD test required 8/6/19. PPD test given 8/5/19.  Result: 0"
        '       "<ParentPhones>"
        '=========================================================================================================================

        Dim rslt, dt1Str, dt2Str, NewTxt, result1, result2 As String
        Dim ptr, bdyPtr1, bdyPtr2, noticeNo As Integer
        Dim nt As String

        Dim StudScrn As Screening = Nothing
        Dim lstNots As ImmuNots
        Dim studNotice As ImmuNotc = Nothing
        Dim indx, entryIdx As Integer
        Dim parsedScrn As String = "", scrnIndx As Integer

        result1 = ""

        '---------------------------------------------------------------------------------------------------
        '   A specific notice being screened. Get the notice associated with this screening notice. It will 
        '   have been entered as a CR
        '---------------------------------------------------------------------------------------------------
        If scrnData.Length > 0 Then
            ' scrnData must be a whole-number notice number. 0 picks the latest screening notice,
            ' marked by a leading "*" in its Immunizations text.
            noticeNo = CInt(scrnData)
            lstNots = New ImmuNots
            studNotice = New ImmuNotc
            lstNots.Get_Notices(StudRec.Student_Key)

            If noticeNo = 0 AndAlso lstNots.Count > 0 Then
                'Default to last added defect notice.
                For indx = lstNots.Count - 1 To 0 Step -1
                    ' Keeps the "*" notice with the highest Notice_No, wherever it sits in the
                    ' list.
                    If lstNots(indx).Immunizations.StartsWith("*") AndAlso studNotice.Notice_No < lstNots(indx).Notice_No Then studNotice = lstNots(indx)
                Next indx

            Else
                'Find the request notice
                For indx = 0 To lstNots.Count - 1
                    If lstNots(indx).Notice_No = noticeNo Then
                        studNotice = lstNots(indx)
                        Exit For
                    End If
                Next indx
            End If

            ' Only a notice with a positive Student_Key counts as found; otherwise the whole
            ' result is empty. txt is ByRef, so the caller's text is replaced by the notice's
            ' Additional_Text.
            If studNotice.Student_Key > 0 Then
                txt = studNotice.Additional_Text
            Else
                Return ""
            End If
        End If

        NewTxt = txt
        ' These two use String.Replace, so only this exact case matches; the other tags go through
        ' ReplaceString, which ignores case.
        NewTxt = NewTxt.Replace("<RemoveText>", "")
        ' Dates use M/d/yy, e.g. 8/6/19.
        NewTxt = NewTxt.Replace("<TodaysDate>", Date.Today.ToString("M/d/yy"))

        With StudRec
            NewTxt = ReplaceString(NewTxt, "<FullName_FF>", .FullName(True))
            NewTxt = ReplaceString(NewTxt, "<FullName>", .FullName(False))

            NewTxt = ReplaceString(NewTxt, "<DOB>", .Date_of_Birth.ToString("M/d/yy"))
            NewTxt = ReplaceString(NewTxt, "<Age>", fmtAge(.Date_of_Birth))
            NewTxt = ReplaceString(NewTxt, "<Student_ID>", .Student_ID)

            'Address
            ptr = NewTxt.ToLower.IndexOf("<studentaddress")
            If ptr > -1 Then
                nt = Get_Student_Address(.Student_Key)   'Return all fields separated by vbcrlf
                If NewTxt.StartsWith("{\rtf") AndAlso nt.Contains(CRLF) Then
                    'Any additional lines need /par to begin new lines, then when beginning the additional line do not start with /par but with
                    'the current indentation level.
                    nt = nt.Replace(CRLF, "\par" & CRLF)
                    bdyPtr1 = NewTxt.Substring(0, ptr).LastIndexOf(CRLF)
                    bdyPtr2 = NewTxt.Substring(0, ptr).LastIndexOf("\line }")
                    ' The +5 here and the +2 below together skip the 7 characters of "\line }", so
                    ' the line start is taken after it.
                    If bdyPtr2 > bdyPtr1 Then bdyPtr1 = bdyPtr2 + 5
                    If bdyPtr1 > -1 Then
                        ' In an RTF template each extra line becomes its own paragraph and is
                        ' prefixed with blankRTFText of the text between the start of the tag's
                        ' line and the tag. This lines the continuation lines up under the first.
                        ' The +2 skips the CRLF.
                        nt = nt.Replace("\par" & CRLF, "\par" & CRLF & blankRTFText(NewTxt.Substring(bdyPtr1 + 2, ptr - bdyPtr1 - 2)))
                    End If
                End If
                NewTxt = ReplaceString(NewTxt, "<StudentAddress>", nt)
            End If

            'Parent phone numbers
            ptr = NewTxt.ToLower.IndexOf("<parentphones")
            If ptr > -1 Then
                nt = Get_Parent_Phones(.Student_Key)
                If NewTxt.StartsWith("{\rtf") AndAlso nt.Contains(CRLF) Then
                    nt = nt.Replace(CRLF, "\par" & CRLF)
                    bdyPtr1 = NewTxt.Substring(0, ptr).LastIndexOf(CRLF)
                    bdyPtr2 = NewTxt.Substring(0, ptr).LastIndexOf("\line }")
                    If bdyPtr2 > bdyPtr1 Then bdyPtr1 = bdyPtr2 + 5
                    If bdyPtr1 > -1 Then
                        ' Same alignment as the address block above.
                        nt = nt.Replace("\par" & CRLF, "\par" & CRLF & blankRTFText(NewTxt.Substring(bdyPtr1 + 2, ptr - bdyPtr1 - 2)))
                    End If
                End If
                NewTxt = ReplaceString(NewTxt, "<ParentPhones>", nt)
            End If

            NewTxt = ReplaceString(NewTxt, "<SchoolName>", Lcl_School.School_Name)
            NewTxt = ReplaceString(NewTxt, "<Grade>", Convert_Grade(Calc_Grade(.Yr_Started_K)))

            NewTxt = ReplaceString(NewTxt, "<NurseName>", Lcl_School.Nurse_Name)
            NewTxt = ReplaceString(NewTxt, "<Fax>", Lcl_School.Fax)

            If NewTxt.ToLower.Contains("<teachername") Then
                If .Teacher_Key < 1 Then
                    'Not assigned to a teacher.
                    nt = " "
                    NewTxt = ReplaceString(NewTxt, "<TeacherName_FF>", nt)
                    NewTxt = ReplaceString(NewTxt, "<TeacherName>", nt)
                Else
                    If NewTxt.ToLower.Contains("<teachername_ff") Then
                        nt = Teacherlst_All.Get_Teacher_Rec(.Teacher_Key).FullName(True)
                        NewTxt = ReplaceString(NewTxt, "<TeacherName_FF>", nt)
                    End If
                    If NewTxt.ToLower.Contains("<teachername") Then
                        nt = Teacherlst_All.Get_Teacher_Rec(.Teacher_Key).FullName(False)
                        NewTxt = ReplaceString(NewTxt, "<TeacherName>", nt)
                    End If
                End If
            End If

            'noncompliant immunizations, and very late after grace period
            ptr = NewTxt.ToLower.IndexOf("<immsneeded")
            If ptr > -1 Then
                nt = Get_Student_NonCompImms(.Student_Key, "", Date.Today)
                If NewTxt.StartsWith("{\rtf") AndAlso nt.Contains(CRLF) Then
                    nt = nt.Replace(CRLF, "\par" & CRLF)
                    bdyPtr1 = NewTxt.Substring(0, ptr).LastIndexOf(CRLF)
                    If bdyPtr1 > -1 Then
                        ' Unlike the two blocks above, only the last CRLF marks the line start
                        ' here.
                        nt = nt.Replace("\par" & CRLF, "\par" & CRLF & blankRTFText(NewTxt.Substring(bdyPtr1 + 2, ptr - bdyPtr1 - 2)))
                    End If
                End If
                NewTxt = ReplaceString(NewTxt, "<ImmsNeeded>", nt)
            End If

            If scrnData.Length > 0 Then
                Dim foundAlreadyScreened As Boolean = False
                Dim prevScrn As New Screenings

                '---------------------------------------------------------------------------------------------------
                'Do screening data.
                '---------------------------------------------------------------------------------------------------
                'Constant for every screening
                result2 = ""

                'Isolate each screening type being screened for
                nt = studNotice.Immunizations()
                ' Drops the leading "*" marker, leaving a ";" list of "TYPE|date" entries.
                nt = nt.Substring(1)
                Dim scrns() As String = nt.Split(";"c)

                For entryIdx = 0 To scrns.GetUpperBound(0)
                    nt = scrns(entryIdx)    '"VISUAL_DR_REFERRALS|currDate"
                    bdyPtr1 = nt.IndexOf("|"c)
                    ' An entry without "|" is skipped.
                    If bdyPtr1 > -1 Then dt2Str = nt.Substring(bdyPtr1 + 1).Trim Else Continue For

                    ' Only the last entry may be a placeholder; a non-date there adds the
                    ' over-limit note instead of screening data.
                    If entryIdx = scrns.GetUpperBound(0) AndAlso Not IsDate(dt2Str) Then
                        'This is a placeholder notice
                        result2 &= CRLF & CRLF & "NOTE: Number of screening notices exceeds limit; not all screening notices have been included!"
                        Continue For
                    End If
                    dt1Str = nt.Substring(0, bdyPtr1)

                    scrnIndx = 0
                    Do
                        ' scrnIndx steps through successive matches for this type and date until
                        ' none is found.
                        Dim scrnFound As Boolean = GetScreeningData(scrnIndx, .Student_Key, dt1Str, dt2Str, "", StudScrn, parsedScrn, result1)
                        scrnIndx += 1
                        If scrnFound Then
                            nt = " "
                            If foundAlreadyScreened Then
                                'This is the screening prior to the specified screening
                                foundAlreadyScreened = False

                            Else
                                ' A rescreen means an earlier screening also belongs in the
                                ' letter; the flag makes the next miss search for it.
                                foundAlreadyScreened = StudScrn.ReScreen
                            End If

                        ElseIf foundAlreadyScreened AndAlso prevScrn.Get_Scrns(.Student_Key, dt1Str) <> 0 Then
                            'Find the screening close to the one on the notice.
                            indx = prevScrn.GetClosestScreening(CDate(dt2Str).AddDays(-31), 30, dt1Str)
                            If indx > -1 Then
                                scrnIndx = 0
                                dt2Str = prevScrn(indx).Screening_Date.ToString("M/dd/yy")
                                Continue Do
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If

                        nt &= "     Screening: " & parsedScrn & CRLF
                        nt &= "      Screened on: " & dt2Str & CRLF
                        nt &= "      Result: " & result1
                        If StudScrn.Notes.Trim.Length > 0 Then
                            nt &= CRLF & "      Notes: " & RemoveStarredText(StudScrn.Notes).Trim
                        End If

                        If result2.Length > 0 Then result2 &= CRLF & CRLF
                        ' A block already present in the output is not added again.
                        If Not result2.Contains(nt) Then result2 &= nt
                    Loop
                Next entryIdx

                ' Line breaks always become RTF paragraphs here, even when the template does not
                ' start with {\rtf.
                result2 = result2.Replace(CRLF, "\par" & CRLF)
                NewTxt = ReplaceString(NewTxt, "<ScreeningData>", result2)
            End If

        End With

        rslt = NewTxt

        Return rslt

    End Function

        '----------------------------------------------------------------------
        '	Replace all occurrences of srchTxt with repTxt
        '----------------------------------------------------------------------
    Public Function ReplaceString(ByVal srcTxt As String, ByVal srchTxt As String, ByVal repTxt As String) As String

        Dim ptr1, repLen, srchLen As Integer
        Dim rslt As String = srcTxt

        repLen = repTxt.Length
        srchLen = srchTxt.Length
        ' Matching ignores case, so "<age>" and "<AGE>" are both replaced.
        ptr1 = rslt.IndexOf(srchTxt, 0, StringComparison.InvariantCultureIgnoreCase)
        While ptr1 >= 0
            If ptr1 + srchLen < rslt.Length Then
                rslt = rslt.Substring(0, ptr1) & repTxt & rslt.Substring(ptr1 + srchLen, rslt.Length - ptr1 - srchLen)
            Else
                rslt = rslt.Substring(0, ptr1) & repTxt
            End If
            ' Once the inserted text reaches the end, nothing is left to search.
            If ptr1 + repLen >= rslt.Length Then Exit While
            ' The search resumes after the inserted text, so a replacement containing srchTxt is
            ' not replaced again.
            ptr1 = rslt.IndexOf(srchTxt, ptr1 + repLen, StringComparison.InvariantCultureIgnoreCase)
        End While

        Return rslt

    End Function

    '---------------------------------------------------------------------------------------------------
    '   This routine is a way to retrieve information from a group of similar controls when one of the
    '   list consisting of arrays of controls is clicked on. E.g., of 8 immRadio buttons, if the 5th one
    '   is clicked on, the 5th subcript is returned.
    '
    '   All of the controls of interest should have a numeric character at the end of the name, and there
    '   should be less than 10 of them.
    '
    '   If, for example, one label followed by 5 textBoxes, name each textbox something like Checkbox_1,
    '   name the label Label_1, and sender contains one of those objects. This routine will return the
    '   digit on the end of the one selected. 
    '   
    '   Usage:   In frmScreenCreate.vb,
    '               indx = SharedFns.ResolveControlIndex(sender, Radio_Watch)
    '               txtBox_smData(indx).Text = ""
    '---------------------------------------------------------------------------------------------------
    Public Function ResolveControlIndex(ByRef sender As Object, ByRef cntrl As Label) As Integer

        Dim rslt As Integer = -1
        Dim nam, si As String
        Dim ptr As Integer

        Try
            ' cntrl is ByRef, so the caller also receives sender as this control type.
            cntrl = sender
            Try
                nam = cntrl.Name
                si = ""

                ' Collects every trailing digit, not only the last, e.g. "Check_12" gives 12. A
                ' name with no trailing digit gives -1.
                For ptr = nam.Length - 1 To 0 Step -1
                    If "0123456789".Contains(nam.Substring(ptr, 1)) Then
                        si = nam.Substring(ptr, 1) & si
                    Else
                        Exit For
                    End If
                Next ptr

                ' Up to six digits are parsed; a longer run gives -1.
                If si.Length > 0 AndAlso si.Length < 7 Then rslt = ParseInt(si, -1)

            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log, 235431, _
                                              "Error resolving a control index (Label).", ex, _
                                              "No remedy is available.", "Share_Rpts:ResolveControlIndex(Label)")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            ' Reached when sender is not of this control type. cntrl gets a fresh control and -1
            ' is returned unless the handler asks for a rethrow.
            cntrl = New Label
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log, 235432, _
                                          "Error resolving a control index (Label).", ex, _
                                          "No remedy is available.", "Share_Rpts:ResolveControlIndex(Label)")
            If rethrow Then Throw

        End Try

        Return rslt

    End Function
    Public Function ResolveControlIndex(ByRef sender As Object, ByRef cntrl As ComboBox) As Integer

        Dim rslt As Integer = -1
        Dim nam, si As String
        Dim ptr As Integer

        Try
            cntrl = sender
            Try
                nam = cntrl.Name
                si = ""

                For ptr = nam.Length - 1 To 0 Step -1
                    If "0123456789".Contains(nam.Substring(ptr, 1)) Then
                        si = nam.Substring(ptr, 1) & si
                    Else
                        Exit For
                    End If
                Next ptr

                If si.Length > 0 AndAlso si.Length < 7 Then rslt = ParseInt(si, -1)

            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Fix_Log, 235433, _
                                              "Error resolving a control index (ComboBox).", ex, _
                                              "No remedy is available.", "Share_Rpts:ResolveControlIndex(ComboBox)")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            cntrl = New ComboBox
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log, 235434, _
                                          "Error resolving a control index (ComboBox).", ex, _
                                          "No remedy is available.", "Share_Rpts:ResolveControlIndex(ComboBox)")
            If rethrow Then Throw

        End Try

        Return rslt

    End Function


End Module
