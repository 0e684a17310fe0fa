' Handles keyboard input in the immunization grid of the StudentInfo window and checks the edited
' values into the current student's records in cur_stud.Immunz. dg_Imms_PreviewTextInput rebuilds
' a cell's text from each key, stores it in the row's dispImm property for that column,
' repositions the caret and, once the text looks like a complete date, calls dg_Imms_MoveIfValid.
' dg_Imms_Validate checks the text of one cell (column code -3 deferral, -1 exemption date, -2
' exemption choice, 1 to 18 treatments), rejects future dates outside the deferral column and
' dates before birth, and writes accepted dates into the matching Immunization record, creating it
' when missing. Column -2 is handed to dg_Imms_ValidateExempt, which copies the exemption ComboBox
' choice to every record of that code. Because of Option Compare Text, string comparisons here
' such as the unchanged-exemption test ignore letter case.
Option Compare Text

Imports System.Reflection
Imports System.Windows
Imports System.Windows.Automation.Peers
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.Windows.Automation
Imports System.Collections.ObjectModel
Imports System.Threading.Thread
Imports System.Text.RegularExpressions
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc


Partial Public Class StudentInfo
    Inherits System.Windows.Window



    ''' <summary>
    ''' Takes over each typed character so the grid never inserts it itself: the new cell text is
    ''' built in chk, written through the bound dispImm item, and e.Handled is set. Keys that
    ''' Chk_KeyPress rejects with -1 are swallowed, and columns outside the Select Case are left to
    ''' the grid's default handling.
    ''' </summary>
    Private Sub dg_Imms_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles dg_Imms.PreviewTextInput
        'Capture and handle input from "osk.exe"
        Dim col As Integer

        If Not dg_Imms.IsReadOnly Then
            Dim itm As New dispImm
            ' Continues only when dg_Imms_LocationGet resolves the current cell into the row item
            ' itm and its column code col.
            If dg_Imms_LocationGet(sender, itm, col) Then
                ' Column -2 is the exemption ComboBox and 0 the name column, so neither takes
                ' typed date text.
                If col = -2 OrElse col = 0 Then Exit Sub
                Dim chk As String = ""
                Dim change2code As String = ""
                Dim x As Integer = 0
                Dim mmPos As Integer = 0
                ' In treatment columns of rows with ImmCode 1004, '+' and '-' are result markers
                ' appended to the date rather than date characters.
                If itm.ImmCode = 1004 AndAlso col > 0 Then
                    If e.Text = "+" Then
                        ' Starts from the cell's editing TextBox text, or from the cell's stored
                        ' value when the key comes from any other source.
                        chk = If(TypeOf e.OriginalSource Is TextBox, DirectCast(e.OriginalSource, TextBox).Text, itm.dateGet(col))
                        ' Removes any earlier '+' and appends one, so repeated presses leave a
                        ' single marker at the end of the text.
                        chk = chk.Replace("+", "") & "+"
                        ' The cell colour follows the marker: brush_Error for '+', brush_Window
                        ' for '-'.
                        itm.setColor(col, RenneFen.brush_Error)
                        ' x = 1 marks the key as a result marker so it bypasses the Chk_KeyPress
                        ' date filter below.
                        x = 1
                    ElseIf e.Text = "-" Then
                        chk = If(TypeOf e.OriginalSource Is TextBox, DirectCast(e.OriginalSource, TextBox).Text, itm.dateGet(col))
                        chk = chk.Replace("-", "") & "-"
                        itm.setColor(col, RenneFen.brush_Window)
                        x = 1
                    End If
                End If
                If x = 0 Then
                    ' Chk_KeyPress is given the key and chk; a result of -1 rejects the key, and
                    ' any other result continues with chk as the new cell text.
                    x = Chk_KeyPress(e, "Date", chk)
                    If x = -1 Then
                        e.Handled = True
                        Exit Sub
                    End If
                End If
                ' Stores chk in the dispImm property for the column and records in mmPos, from
                ' MismatchLocation on the old and new text, where the caret should go; the column
                ' codes match those used by dg_Imms_Validate.
                Select Case col
                    Case -3 ' Deferral Date
                        mmPos = MismatchLocation(itm.DeferralDate, chk)
                        itm.DeferralDate = chk
                    Case -1 ' Exemption Date
                        mmPos = MismatchLocation(itm.ExemptionDate, chk)
                        itm.ExemptionDate = chk
                    Case 1 ' 1st Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_1, chk)
                        itm.ImmDate_1 = chk
                    Case 2 ' 2nd Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_2, chk)
                        itm.ImmDate_2 = chk
                    Case 3 ' 3rd Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_3, chk)
                        itm.ImmDate_3 = chk
                    Case 4 ' 4th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_4, chk)
                        itm.ImmDate_4 = chk
                    Case 5 ' 5th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_5, chk)
                        itm.ImmDate_5 = chk
                    Case 6 ' 6th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_6, chk)
                        itm.ImmDate_6 = chk
                    Case 7 ' 7th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_7, chk)
                        itm.ImmDate_7 = chk
                    Case 8 ' 8th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_8, chk)
                        itm.ImmDate_8 = chk
                    Case 9 ' 9th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_9, chk)
                        itm.ImmDate_9 = chk
                    Case 10 ' 10th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_10, chk)
                        itm.ImmDate_10 = chk
                    Case 11 ' 11th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_11, chk)
                        itm.ImmDate_11 = chk
                    Case 12 ' 12th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_12, chk)
                        itm.ImmDate_12 = chk
                    Case 13 ' 13th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_13, chk)
                        itm.ImmDate_13 = chk
                    Case 14 ' 14th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_14, chk)
                        itm.ImmDate_14 = chk
                    Case 15 ' 15th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_15, chk)
                        itm.ImmDate_15 = chk
                    Case 16 ' 16th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_16, chk)
                        itm.ImmDate_16 = chk
                    Case 17 ' 17th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_17, chk)
                        itm.ImmDate_17 = chk
                    Case 18 ' 18th Treatment Date
                        mmPos = MismatchLocation(itm.ImmDate_18, chk)
                        itm.ImmDate_18 = chk
                    Case Else
                        Exit Sub
                End Select
                ' The key is consumed because the text has already been written through the bound
                ' item.
                e.Handled = True
                ' When MismatchLocation returns -1 for non-empty text, the caret goes to position
                ' 1 instead of 0.
                If mmPos = -1 And chk.Length > 0 Then mmPos = 0
                ' Grid column index is col + 3, so deferral (-3) is grid column 0, exemption date
                ' (-1) is column 2 and treatment 1 is column 4; the caret lands just after mmPos.
                dg_SetCursorPosn(dg_Imms, disp_Imms.IndexOf(itm), (col + 3), (mmPos + 1))

                ' Marker-capable treatment cells never trigger the move from typing.
                If itm.ImmCode = 1004 AndAlso col > 0 Then
                    e.Handled = True
                    Exit Sub
                End If
                ' If the change was not at the end of the text, the user is editing inside it, so
                ' the caret stays and no move is tried.
                If mmPos < chk.Length - 1 Then
                    e.Handled = True
                    Exit Sub
                End If
                ' A move is tried once the text looks complete: more than five characters once
                ' slashes are removed, or longer than five characters with the last slash three
                ' from the end, as in the shape M/d/yy (length 6, last slash at index 3).
                If (x = 1) OrElse (chk.Replace("/", "").Length > 5) OrElse (chk.Length > 5 AndAlso chk.Length - 3 = chk.LastIndexOf("/")) Then
                    ' e.Handled ends up True whether dg_Imms_MoveIfValid returns True or False.
                    If dg_Imms_MoveIfValid(itm, col, change2code, 0) Then
                        e.Handled = True
                    Else
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the value is accepted or unchanged and False after a message when it is
    ''' rejected; errMsg is cleared here and passed on only for column -2. Column -2 jumps to
    ''' DG_Gray with retval taken from dg_Imms_ValidateExempt.
    ''' </summary>
    Public Function dg_Imms_Validate(ByRef itm As dispImm, col As Integer, ByRef errMsg As String) As Boolean
        'Validate/Move Immunization date (col is positive, deferral date (-3), exemption date (-1), or exemption (-2))
        'Possible Results:
        ' 1. Verify that date entered has changed. If not, exit. (return true)
        ' 2. Verify new date is a valid date. If not, put old value back up. (return false)
        ' 3. Verify date is not after Today's date. (Exception - Deferral date... may be future.)
        '     a. If invalid, then give alert. Reset & exit (return false).
        ' 4. If Date is valid & appropriate, update the student's immunization records. (True)

        Dim dy As Integer
        Dim itmCode As Short
        Dim newDate As String = ""
        Dim dob As DateTime
        Dim i As Integer
        ' k keeps prog_ctrl so the Finally can restore it after the induration ComboBox is changed
        ' with prog_ctrl set to True.
        Dim k As Boolean = prog_ctrl
        Dim einfo As NAV4_DBAcc.Immunization = Nothing
        Dim tempdate As DateTime
        Dim lastDose As DateTime
        Dim newResult As String = ""
        Dim grayOut As Boolean = False
        Dim retval As Boolean
        Dim oldResult As String = ""

        'Prime Loop for Validation or Movement
        errMsg = ""
        Select Case col
            Case -3 'Deferral Date
                newDate = itm.DeferralDate
            Case -2 'Exemption (program) - Force validation
                retval = dg_Imms_ValidateExempt(itm, errMsg)
                ' For the exemption column, einfo becomes the first record with this code so the
                ' DG_Refresh check can read its exemption.
                For i = 0 To cur_stud.Immunz.Count - 1
                    If cur_stud.Immunz(i).Immuniz_Code = itm.ImmCode Then
                        einfo = cur_stud.Immunz(i)
                        Exit For
                    End If
                Next
                GoTo DG_Gray
            Case -1  'Exemption Date
                newDate = itm.ExemptionDate
            Case 0  'Immunization Name
                Return True
            Case 1 To 18  'Immunization 1-18
                newDate = itm.dateGet(col)
            Case Else
                Return False
        End Select

        'If scenario is tb induration, get indicator
        itmCode = itm.ImmCode
        ' For ImmCode 1004 treatment dates, a '+' or '-' at the end or start of the text is
        ' stripped from newDate and reflected in cbo_TBInduration as "pos" or "neg", unless
        ' Set_Imm_Result already maps the ComboBox text to that sign.
        If itmCode = 1004 AndAlso col > 0 AndAlso newDate.Length > 0 Then
            Try
                prog_ctrl = True
                newResult = cbo_TBInduration.Text
                ' Padding with a leading space makes index newDate.Length the last character:
                ' "ab+" becomes " ab+", and index 3 gives "+".
                Select Case (" " & newDate).Substring(newDate.Length, 1)
                    Case "-"
                        newDate = newDate.Substring(0, newDate.Length - 1).Trim
                        If "-" <> Set_Imm_Result(newResult) Then
                            newResult = "neg"
                            cbo_TBInduration.SelectedIndex = Get_cbo_index(cbo_TBInduration, newResult)
                        End If
                    Case "+"
                        newDate = newDate.Substring(0, newDate.Length - 1).Trim
                        If "+" <> Set_Imm_Result(newResult) Then
                            newResult = "pos"
                            cbo_TBInduration.SelectedIndex = Get_cbo_index(cbo_TBInduration, newResult)
                        End If
                    Case Else
                        ' With no trailing sign, the first character is tested instead; the
                        ' trailing space keeps Substring valid.
                        Select Case (newDate & " ").Substring(0, 1)
                            Case "-"
                                newDate = (newDate & " ").Substring(1).Trim
                                If "-" <> Set_Imm_Result(newResult) Then
                                    newResult = "neg"
                                    cbo_TBInduration.SelectedIndex = Get_cbo_index(cbo_TBInduration, newResult)
                                End If
                            Case "+"
                                newDate = (newDate & " ").Substring(1).Trim
                                If "+" <> Set_Imm_Result(newResult) Then
                                    newResult = "pos"
                                    cbo_TBInduration.SelectedIndex = Get_cbo_index(cbo_TBInduration, newResult)
                                End If
                        End Select
                End Select
            Catch ex As Exception
                'Ignore
            Finally
                prog_ctrl = k
            End Try
        Else
            ' Other codes and columns carry no result, so the record's Imm_Result is cleared when
            ' newResult is stored below.
            newResult = ""
        End If

        'Main Logic
        einfo = New NAV4_DBAcc.Immunization
        ' No record exists yet for this code and column. An empty value needs none, so return.
        ' Otherwise a new record is added at the end of cur_stud.Immunz once the date passes its
        ' checks, and grayOut marks it as
        ' new.
        dy = GetImmIndex(itmCode, col)
        If dy = -1 Then
            If newDate.Length = 0 Then Return True
            grayOut = True
            With einfo
                .Student_Key = cur_stud.Student_Key
                .Immuniz_Code = itmCode
                .Exemption = itm.Exemption
                If col <> -1 AndAlso itm.ExemptionDate.Trim.Length > 0 Then .Exemption_Date = itm.ExemptionDate
            End With
            ' dy becomes the index the new record will take once added, so later loops up to dy -
            ' 1 cover every existing record.
            dy = cur_stud.Immunz.Count
        Else
            einfo = cur_stud.Immunz(dy)
            ' Clearing a treatment date on a record that already has a date resets its deferral,
            ' exemption text and exemption date.
            If newDate.Length = 0 Then
                If col > 0 AndAlso (einfo.Immunized_On > #1/3/1900#) Then
                    einfo.Deferral_Date = #1/1/1900#
                    einfo.Exemption = ""
                    einfo.Exemption_Date = #1/1/1900#
                ElseIf col = -3 Then
                End If
            Else
                einfo.Exemption = itm.Exemption
                ' The row's exemption date is copied except when the exemption date column itself
                ' is being edited, since that value is set later from the checked date.
                If col <> -1 AndAlso itm.ExemptionDate.Trim.Length > 0 Then einfo.Exemption_Date = itm.ExemptionDate
                einfo.Student_Key = cur_stud.Student_Key
            End If
        End If
        If col > 0 Then
            einfo.Treatment_No = col
        End If
        ' oldResult keeps the previous Imm_Result (Nothing becomes "") for the no-change test on
        ' treatment dates.
        oldResult = If(einfo.Imm_Result, "")
        einfo.Imm_Result = newResult

        'Assure we received a valid date in newDate
        If Date_Chk(newDate, 3, "M/dd/yyyy") Then
            tempdate = CDate(newDate)
            ' The 1/1/1900 value is kept as the literal text "1/1/1900"; only later dates get the
            ' birth-date check.
            If tempdate = #1/1/1900# Then
                newDate = "1/1/1900"
            ElseIf tempdate > Date.Today AndAlso col <> -3 Then
                SoundBeep()
                newDate = "You may not enter a date after today's date." & CRLF
                newDate &= "Please enter another date."
                ShowMsg(newDate, "Invalid Date Entry")
                Return False
            End If
            If tempdate > #1/3/1900# Then
                With cur_stud
                    dob = .Date_of_Birth
                    ' The birth-date rule applies only when the student's date of birth is itself
                    ' set past the cut-off.
                    If dob > #1/3/1900# AndAlso dob > tempdate Then
                        SoundBeep()
                        newDate = "You may not enter a date prior to the student's date-of-birth." & CRLF
                        newDate &= "Please enter another date."
                        ShowMsg(newDate, "Invalid Date Entry")
                        Return False
                    End If
                End With
            End If
            ' A new record joins cur_stud.Immunz only after the future-date and birth-date checks
            ' pass.
            If grayOut Then cur_stud.Immunz.Add(einfo)
            ' Display text is normalised to M/dd/yyyy plus the marker from Set_Imm_Result, so a
            ' one-digit day gains a leading zero.
            newDate = tempdate.ToString("M/dd/yyyy") & Set_Imm_Result(newResult)

            Select Case col
                Case -1 'Exemption Date
                    itm.ExemptionDate = newDate
                Case 0  'Immunization Name
                    Return True
                Case -3 'Deferral Date
                Case -2
                Case Else  'Immunization 1-18
                    itm.dateSet(col, newDate)
            End Select

            If col < 0 Then
                If col = -3 Then 'Deferral Date
                    ' lastDose is the later of this record's date and the date on the record
                    ' returned by Find_Last_Treatment_Index for the code.
                    i = cur_stud.Immunz.Find_Last_Treatment_Index(einfo.Immuniz_Code)
                    lastDose = einfo.Immunized_On
                    If (i > -1) AndAlso (cur_stud.Immunz(i).Immunized_On > lastDose) Then
                        lastDose = cur_stud.Immunz(i).Immunized_On
                    End If

                    ' A deferral earlier than the last dose is refused and the deferral cell is
                    ' cleared.
                    If einfo.Immunized_On > #1/3/1900# AndAlso (tempdate > #1/3/1900#) AndAlso lastDose > tempdate Then
                        SoundBeep()
                        newDate = "You may not enter a date prior to the last dose date." & CRLF
                        newDate &= "Please enter another date."
                        ShowMsg(newDate, "Invalid Date Entry")
                        itm.DeferralDate = ""
                        Return False
                    End If
                    ' The deferral is rewritten only when the cell text is not a date or the
                    ' stored value differs.
                    If (Not IsDate(itm.DeferralDate)) OrElse (einfo.Deferral_Date <> tempdate) Then
                        einfo.Deferral_Date = tempdate
                        itm.DeferralDate = newDate
                    End If
                Else 'Exemption Date
                    einfo.Exemption_Date = tempdate
                End If
                ' Deferral and exemption dates are per code, so they are copied to every record of
                ' the code.
                For i = 0 To cur_stud.Immunz.Count - 1
                    With cur_stud.Immunz(i)
                        If itmCode = .Immuniz_Code Then
                            If col = -3 Then ' Deferral Date
                                .Deferral_Date = einfo.Deferral_Date
                            Else ' Exemption Date
                                .Exemption_Date = einfo.Exemption_Date
                                ' An exemption date at or below the cut-off also clears the
                                ' exemption text on each record.
                                If .Exemption_Date < #1/3/1900# Then .Exemption = ""
                            End If
                        End If
                    End With
                Next
            Else
                If uiTrace Then Logit.LogMulti("StudentInfo.txt_Immun_Date_Validating: Current imm date = " & einfo.Immunized_On.ToString("M/dd/yyyy"))

                ' Two dates before 1/1/1969 both count as unset, so with an unchanged result this
                ' returns True before Is_Good and nothing is flagged.
                If ((einfo.Immunized_On = tempdate) OrElse _
                    ((einfo.Immunized_On < #1/1/1969#) AndAlso (tempdate < #1/1/1969#))) AndAlso (oldResult.Trim = newResult) Then
                    'If Nothing was changed, just exit quietly.
                    If uiTrace Then Logit.LogMulti("StudentInfo.txt_Immun_Date_Validating: Exiting since no valid change was recorded.")
                    Return True
                End If
                einfo.Immunized_On = tempdate
                If einfo.Immunized_On > #1/3/1900# Then
                    ' doList collects lower treatment numbers for the same code; its count is
                    ' later compared with this treatment number to detect gaps.
                    Dim doList As New List(Of Short)

                    For i = 0 To cur_stud.Immunz.Count - 1
                        With cur_stud.Immunz(i)
                            If itmCode = .Immuniz_Code Then
                                ' An earlier treatment dated on or after the new date leads to an
                                ' offer to run reorderImmDoses; the loop stops at the first such
                                ' conflict.
                                If (.Treatment_No < einfo.Treatment_No) AndAlso (.Treatment_No > 0) Then
                                    doList.Add(.Treatment_No)
                                    If (.Immunized_On > #1/3/1900#) AndAlso (.Immunized_On >= einfo.Immunized_On) Then
                                        SoundBeep()
                                        newDate = "The date you have just entered, (" & newDate & ")" & CRLF
                                        newDate = newDate & "equals or preceeds the date for treatment # " & .Treatment_No.ToString
                                        newDate = newDate & " (" & .Immunized_On.ToString("M/dd/yy") & ")." & CRLF & CRLF
                                        newDate = newDate & "Would you like the program to re-order the doses for you?" & CRLF
                                        newDate = newDate & "Press 'Yes' to have the dates re-ordered;" & CRLF
                                        newDate &= "Press 'No' to handle this on your own."
                                        If MessageBox.Show(newDate, "Date Out of Order?", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = MessageBoxResult.Yes Then
                                            reorderImmDoses(cur_stud.Immunz, .Immuniz_Code)
                                        End If
                                        Exit For
                                    End If
                                ElseIf (.Treatment_No > einfo.Treatment_No) AndAlso (.Treatment_No > 0) AndAlso (.Immunized_On > #1/3/1900#) AndAlso (.Immunized_On <= einfo.Immunized_On) Then
                                    SoundBeep()
                                    newDate = "The date you have just entered, (" & newDate & ")" & CRLF
                                    newDate = newDate & "equals or follows the date for treatment # " & .Treatment_No.ToString
                                    newDate = newDate & " (" & .Immunized_On.ToString("M/dd/yy") & ")." & CRLF & CRLF
                                    newDate = newDate & "Would you like the program to re-order the doses for you?" & CRLF
                                    newDate = newDate & "Press 'Yes' to have the dates re-ordered;" & CRLF
                                    newDate &= "Press 'No' to handle this on your own."
                                    If MessageBox.Show(newDate, "Date Out of Order?", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = MessageBoxResult.Yes Then reorderImmDoses(cur_stud.Immunz, .Immuniz_Code)
                                    Exit For
                                End If
                            End If
                        End With
                    Next i
                    ' i equals the record count only when the loop ran to the end without Exit
                    ' For, so the gap warning appears only when no ordering conflict was found.
                    ' Entering treatment 3 when only treatment 1 exists gives doList.Count = 1 and
                    ' 3 <> 2, so it warns but still accepts the date.
                    If (einfo.Treatment_No <> 1 + doList.Count) AndAlso (i = cur_stud.Immunz.Count()) Then
                        SoundBeep()
                        newDate = "There are treatments that have not been entered" & CRLF
                        newDate = newDate & "before this treatment (#" & einfo.Treatment_No.ToString & ")."
                        newDate = newDate & CRLF & CRLF
                        newDate &= "Please check that you are entering the correct treatment."
                        ShowMsg(newDate, "Missing Treatment(s)")
                    End If
                End If
                ' A new treatment record clears deferrals on earlier records of the code and of
                ' its substitutes from Get_SubstituteCodes; codes 1012 and 1019 use the set for
                ' 1001.
                If (grayOut) AndAlso (col > 0) Then
                    Dim codes As Collection(Of Short)
                    If (itmCode = 1012) OrElse (itmCode = 1019) Then
                        codes = RenneFen.Immunz_Reqs.Get_SubstituteCodes(1001)
                        codes.Add(1001)
                    Else
                        codes = RenneFen.Immunz_Reqs.Get_SubstituteCodes(itmCode)
                        codes.Add(itmCode)
                    End If

                    For i = 0 To dy - 1
                        If codes.Contains(cur_stud.Immunz(i).Immuniz_Code) Then
                            cur_stud.Immunz(i).Deferral_Date = #1/1/1900#
                        End If
                    Next
                End If
            End If
        Else 'Validation of date entered = FALSE
            ' Invalid text: after the message, the cell is restored from the value stored in
            ' einfo, or emptied when that value is at or below the cut-off.
            newDate = "That is not a valid date." & CRLF
            If col = -3 Then
                newDate &= "Please enter a Valid Deferral Date."
            ElseIf col = -1 Then
                newDate &= "Please enter a Valid Exemption Date."
            Else
                newDate &= "Please enter a Valid Immunization Date."
            End If
            ShowMsg(newDate, "Invalid Date Entered")
            If col = -3 Then
                If einfo.Deferral_Date < #1/3/1900# Then
                    newDate = ""
                Else
                    newDate = einfo.Deferral_Date.ToString("M/dd/yyyy")
                End If
            ElseIf col = -1 Then
                If einfo.Exemption_Date < #1/3/1900# Then
                    newDate = ""
                Else
                    newDate = einfo.Exemption_Date.ToString("M/dd/yyyy")
                End If
            Else ' col > 0
                If einfo.Immunized_On < #1/3/1900# Then
                    newDate = ""
                Else
                    newDate = einfo.Immunized_On.ToString("M/dd/yyyy") & Set_Imm_Result(einfo.Imm_Result)
                    ' Clears deferrals on earlier records of this exact code in the same way as
                    ' the valid path.
                    If (grayOut) AndAlso (col > 0) Then
                        For i = 0 To dy - 1
                            If cur_stud.Immunz(i).Immuniz_Code = itmCode Then
                                cur_stud.Immunz(i).Deferral_Date = #1/1/1900#
                            End If
                        Next
                    End If
                End If
            End If
            Select Case col
                Case -3
                    itm.DeferralDate = newDate
                Case -2
                Case -1
                    itm.ExemptionDate = newDate
                Case 0
                    Return True
                Case Else
                    itm.dateSet(col, newDate)
            End Select
            ' The restore path always reports failure.
            Return False
        End If
Is_Good:
        ' Reached only when a date was accepted and differs from the stored one; sets Me("Immunz")
        ' to True before the exemption and refresh steps.
        Me("Immunz") = True
        retval = True

DG_Gray:
        ' A newly dated exemption on a record with no exemption text becomes "Medical", the date
        ' is copied to every record of the code, and the row's exemption ComboBox is then set
        ' through dg_Imms_LocationSet(itm, -2).
        If (col = -1) AndAlso (newDate.Trim.Length > 0) AndAlso (CDate(newDate) > #1/3/1900#) AndAlso (einfo.Exemption.Trim.Length = 0) Then
            einfo.Exemption = "Medical"
            For i = 0 To cur_stud.Immunz.Count - 1
                With cur_stud.Immunz(i)
                    If itmCode = .Immuniz_Code Then
                        .Exemption_Date = einfo.Exemption_Date
                    End If
                End With
            Next
            Try
                SafeNativeMethods.Do_Events()
                ' Set ComboBox selection value
                dg_Imms_LocationSet(itm, -2)
            Catch ex As Exception
                'Ignore
            End Try
        End If

DG_Refresh:
        If (col = -1) OrElse (col = -2) Then
            ' For code 1010 in a school whose state is "TX", with a dated exemption starting
            ' "IMMUN", a standard note is written and shown unless ImmNotes already holds one for
            ' 1010.
            If (Not einfo Is Nothing) AndAlso (einfo.Immuniz_Code = 1010) AndAlso (einfo.Exemption_Date > #1/3/1900#) AndAlso _
                    (einfo.Exemption.ToUpper.StartsWith("IMMUN")) AndAlso (Lcl_School.State.ToUpper = "TX") Then
                If (ImmNotes.Count = 0) OrElse (-1 = Get_TN_index(ImmNotes, 1010)) Then 'Then TX rule applies.
                    newDate = "This is to verify that " & cur_stud.FullName(True) & " had varicella disease"
                    newDate = newDate & " (chickenpox) on or about " & einfo.Exemption_Date.ToString("M/d/yy")
                    newDate &= " and does not need varicella vaccine."
                    Update_ImmNotes(1010, newDate)
                    txt_ImmNotes.Text = newDate
                End If
            End If
        End If
        ' Only accepted changes recompute series maxima through Det_MaxInSeries(-1) and reselect
        ' the cell; InvalidOperationException is ignored and other errors are logged.
        If retval Then
            Try
                Det_MaxInSeries(-1)
                dg_Imms_LocationSet(itm, col)

            Catch ex As InvalidOperationException
                'Ignore
            Catch ex As Exception
                Put2LogFile("StudentInfo.dg_Imms_Validate: Error - " & ex.Message)
            End Try
        End If

PutBack:
        Return retval
    End Function

    ''' <summary>
    ''' Reads the exemption ComboBox for the row and applies the choice to every record of the row's
    ''' code. Every path returns True unless HandleError asks for a rethrow.
    ''' </summary>
    Public Function dg_Imms_ValidateExempt(ByRef itm As dispImm, ByRef errMsg As String) As Boolean
        Dim newDate As String
        Dim x As Integer
        Dim i As Integer
        Dim dy As Short
        Dim tempdate As DateTime
        Dim einfo As NAV4_DBAcc.Immunization = Nothing
        dy = itm.ImmCode
        Dim grid As RenneFen.DataGrid_SpedUp = dg_Imms
        ' The exemption ComboBox sits in grid column 1 of the row found by disp_Imms.Get_Index;
        ' without the cell or its content nothing changes and True is returned.
        Dim cell As DataGridCell = Generic.dg_GetCell(grid, disp_Imms.Get_Index(dy), 1)
        Dim exemptCbo As ComboBox

        If cell Is Nothing OrElse cell.Content Is Nothing Then
            Return True
        Else
            exemptCbo = DirectCast(cell.Content, ComboBox)
            If exemptCbo.SelectedIndex = -1 Then
                newDate = ""
            Else
                ' The selected dispSimpleItem's trimmed Text becomes the exemption; with no
                ' selection it is "".
                newDate = DirectCast(exemptCbo.SelectedItem, NAV4_DBAcc.dispSimpleItem).Text.Trim
            End If
        End If

        itm.Exemption = newDate

        x = -1
        ' Uses the first record of the code, or builds a new record when none exists.
        For i = 0 To cur_stud.Immunz.Count - 1
            With cur_stud.Immunz(i)
                If dy = .Immuniz_Code Then
                    x = i
                    Exit For
                End If
            End With
        Next
        If x = -1 Then
            einfo = New NAV4_DBAcc.Immunization
        Else
            einfo = cur_stud.Immunz(x)
        End If
        ' An unchanged choice does nothing; under Option Compare Text a change only in letter case
        ' counts as unchanged.
        If einfo.Exemption = newDate Then Return True

Is_Good:
        Me("Immunz") = True

        Try
            ' Clearing the exemption resets its date; choosing one without a usable date defaults
            ' the date to today.
            If newDate.Length = 0 Then
                einfo.Exemption_Date = #1/1/1900# ' clear values in edit box and study before doing delete
                itm.ExemptionDate = ""
            ElseIf IsDBNull(einfo.Exemption_Date) Then
                einfo.Exemption_Date = Date.Today ' Set a default value
                itm.ExemptionDate = einfo.Exemption_Date.ToString("M/dd/yy")
            ElseIf Not IsDate(einfo.Exemption_Date) Then
                einfo.Exemption_Date = Date.Today ' Set a default value
                itm.ExemptionDate = einfo.Exemption_Date.ToString("M/dd/yy")
            ElseIf einfo.Exemption_Date < #1/3/1900# Then
                einfo.Exemption_Date = Date.Today
                itm.ExemptionDate = einfo.Exemption_Date.ToString("M/dd/yy")
            End If
            ' A record created here counts as treatment 1.
            If einfo.Treatment_No < 1 Then einfo.Treatment_No = 1
            tempdate = einfo.Exemption_Date

            ' The new record is added only when no record of the code existed.
            If x = -1 Then
                einfo.Student_Key = cur_stud.Student_Key
                einfo.Immuniz_Code = dy
                cur_stud.Immunz.Add(einfo)
            End If
            ' The exemption text and date are copied to every record of the code, matching the
            ' per-code rule in dg_Imms_Validate.
            For i = 0 To cur_stud.Immunz.Count - 1
                With cur_stud.Immunz(i)
                    If dy = .Immuniz_Code Then
                        .Exemption = newDate
                        .Exemption_Date = tempdate
                    End If
                End With
            Next
        Catch ex As Exception
            ' Errors go to errhdlr.HandleError with the display action and are rethrown only when
            ' it sets rethrow.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Disp, 235356, "Error processing immunization exemption.", ex, "No remedy is available.", "StudentInfo:cbo_Exempt_SelectedIndexChanged")
            If rethrow Then Throw
        End Try

PutBack:
        Return True
    End Function

End Class
