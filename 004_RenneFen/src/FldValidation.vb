Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports DorvaLor

Module FldValidation
    '========================================================
    ' File:		FieldValidate.vb
    ' Contains:	The functions and subs to validate and handle input into a TextBox
    ' 05 May 2020   v4.7.20 - reworked Date, Phone & Real subs, and others to the KeyPressValidate subs to correct problem with DEL key
    ' 05 Dec 2022   v4.8.00 - changed 'If cntrl.SelectionStart' lines in PhoneKeypress & RealKeypress subs since not inr ender screen SelectionStart is 0 
    ' 22 Dec 2023   v4.8.26 - Incl file/length/etc validation
    ' 12 Jan 2024   v4.8.30 - correct FileName validation and text sel start

    '========================================================

    Public Function Chk_Integer_Range(cntrl As TextBox, lwr As Integer, upr As Integer, acceptBlank As Boolean) As Boolean
        ' This function assumes the calling program/Sub is to perform any necessary error
        '   routine before processing is aborted
        ' The function is passed the control to check, the lowest number to allowed, the higest
        '   number to be allowed, and whether a blank or null input is allowed (if so, then
        '   acceptBlank is True, otherwise False
        ' Outputs: If an invalid input, then an appropriate message is displayed and the function
        '   returns a value of False.  If input is ok, then a value of True is returned after the
        '   input has been re-displayed in the control in the correct numeric format (as if input 
        '   is an integer, then all tenths, hundreths, etc. are removed from the input)
        Dim msg As String

        Dim inpStr As String = cntrl.Text.Trim

        If inpStr.Length = 0 Then               ' if an empty field
            If acceptBlank Then                     ' if empty input acceptable
                ' Whitespace-only input is cleared, so a blank field holds exactly "".
                cntrl.Text = ""                     ' then clear the field
            Else                                    ' otherwise (empty input unacceptable)
                msg = "A numeric value must be entered into the input area."
                SharedFns.SoundBeep()           '9-15-12
                SharedFns.ShowMsg(msg, "Number Required")
                ' Focus goes back to the box so the user corrects it before moving on. The caller
                ' decides what else to abort.
                cntrl.Focus()
                Return False
            End If
        Else                                    ' a non-null input was entered
            ' The leading zero leaves valid numbers unchanged, so "12" reads as 012 = 12. It also
            ' lets a bare decimal parse.
            If Not inpStr.StartsWith("-") Then inpStr = "0" & inpStr ' gives a number as zero, in case non-numeric entered
            Dim numVal As Integer = SharedFns.ParseInt(inpStr, -999888777)
            ' A result equal to the fallback is taken as a parse failure, whatever was typed.
            If numVal = -999888777 Then                 ' if an invalid input
                msg = "Please enter a numeric value into the input area."
                SharedFns.SoundBeep()
                SharedFns.ShowMsg(msg, "Invalid Number Entered")
                cntrl.Focus()
                Return False
            End If
            ' Both bounds are inclusive, so lwr and upr themselves pass.
            If numVal < lwr OrElse numVal > upr Then    ' then ensure in the valid range
                msg = "Please enter a number in the range of " _
                  & lwr.ToString() & " - " & upr.ToString & "."
                SharedFns.SoundBeep()
                SharedFns.ShowMsg(msg, "Invalid Number Entered")
                cntrl.Focus()
                Return False
            End If
            ' The box is rewritten in canonical form, so "007" shows as "7".
            cntrl.Text = numVal.ToString            ' display in the control
        End If
        Return True
    End Function

    '-----------------------------------------------------------------
    Public Function Chk_Real_Range(cntrl As TextBox, lwr As Integer, upr As Integer, acceptBlank As Boolean) As Boolean
        ' This function assumes the calling program/Sub is to perform any necessary error
        '   routine before processing is aborted
        ' The function is passed the control to check, the lowest number to allowed, the higest
        '   number to be allowed, and whether a blank or null input is allowed (if so, then
        '   acceptBlank is True, otherwise False
        ' Outputs: If an invalid input, then an appropriate message is displayed and the function
        '   returns a value of False.  If input is ok, then a value of True is returned after the
        '   input has been re-displayed in the control in the correct numeric format (as if input 
        '   is an integer, then all tenths, hundreths, etc. are removed from the input)
        Dim msg As String

        Dim inpStr As String = cntrl.Text.Trim
        If inpStr.Length = 0 Then               ' if an empty field
            If acceptBlank Then                     ' if empty input acceptable
                cntrl.Text = ""                     ' then clear the field
            Else                                    ' otherwise (empty input unacceptable)
                msg = "A numeric value must be entered into the input area."
                SharedFns.SoundBeep()       '9-15-12
                SharedFns.ShowMsg(msg, "Number Required")
                cntrl.Focus()
                Return False
            End If
        Else                                    ' a non-null input was entered
            ' For example, ".5" becomes "0.5", which parses to 0.5.
            If Not inpStr.StartsWith("-") Then inpStr = "0" + inpStr ' gives a number as zero, in case non-numeric entered
            Dim numVal As Double = SharedFns.ParseDbl(inpStr, -999888777)
            ' -999888777 is a whole number exactly representable as a Double, so this equality
            ' test with the fallback is exact.
            If numVal = -999888777.0R Then              ' if an invalid input
                msg = "Please enter a numeric value into the input area."
                SharedFns.SoundBeep()       '9-15-12
                SharedFns.ShowMsg(msg, "Invalid Number Entered")
                cntrl.Focus()
                Return False
            End If
            ' The bounds are whole numbers, and both are inclusive. For example, 2.5 fails when
            ' upr is 2.
            If numVal < lwr OrElse numVal > upr Then    ' then ensure in the valid range
                msg = "Please enter a number in the range of " _
                  & lwr.ToString() & " - " & upr.ToString() & "."
                SharedFns.SoundBeep()       '9-15-12
                SharedFns.ShowMsg(msg, "Invalid Number Entered")
                cntrl.Focus()
                Return False
            End If
            ' The box is rewritten from the parsed Double, so ".5" shows as "0.5".
            cntrl.Text = numVal.ToString             ' display in the control
        End If
        Return True
    End Function

    '-----------------------------------------------------------------
    Public Function Chk_Real_Range(inpVal As String, lwr As Integer, upr As Integer, acceptBlank As Boolean) As Boolean
        ' This function assumes the calling program/Sub is to perform any necessary error
        '   routine before processing is aborted
        ' The function is passed the control to check, the lowest number to allowed, the higest
        '   number to be allowed, and whether a blank or null input is allowed (if so, then
        '   acceptBlank is True, otherwise False
        ' Outputs: If an invalid input, then an appropriate message is displayed and the function
        '   returns a value of False.  If input is ok, then a value of True is returned after the
        '   input has been re-displayed in the control in the correct numeric format (as if input 
        '   is an integer, then all tenths, hundreths, etc. are removed from the input)
        Dim msg As String
        ' This overload has no control, so it neither refocuses nor rewrites anything. The caller
        ' must do both if needed.
        Dim inpStr As String = inpVal.Trim

        If inpStr.Length = 0 Then               ' if an empty field
            If acceptBlank Then                     ' if empty input acceptable
                ' An accepted blank returns at once, with no parse or range check.
                Return True
            Else                                    ' otherwise (empty input unacceptable)
                msg = "A numeric value must be entered into the input area."
                SharedFns.SoundBeep()       '9-15-12
                SharedFns.ShowMsg(msg, "Number Required")
                Return False
            End If
        Else                                    ' a non-null input was entered
            If Not inpStr.StartsWith("-") Then inpStr = "0" + inpStr ' gives a number as zero, in case non-numeric entered
            Dim numVal As Double = SharedFns.ParseDbl(inpStr, -999888777)
            If numVal = -999888777 Then                 ' if an invalid input
                msg = "Please enter a numeric value into the input area."
                SharedFns.SoundBeep()       '9-15-12
                SharedFns.ShowMsg(msg, "Invalid Number Entered")
                Return False
            End If
            If numVal < lwr OrElse numVal > upr Then    ' then ensure in the valid range
                msg = "Please enter a number in the range of " _
                  & lwr.ToString() & " - " & upr.ToString() & "."
                SharedFns.SoundBeep()       '9-15-12
                SharedFns.ShowMsg(msg, "Invalid Number Entered")
                Return False
            End If
        End If
        Return True
    End Function

    '----------------------------------------------------------------- 
    Public Function FirstValidNos(ByVal txt As String) As String
        ' 6-24-11 used by the NumberKeypress function to determine if the input string can be converted to a valid double
        Dim lenInp As Integer = txt.Length
        Dim fmtStr As String

        ' Empty input, or a first character that does not parse, returns "0".
        fmtStr = "0"    ' default the format to indicate the field must contain a value
        For loopCtr As Integer = 1 To lenInp
            ' This stops at the first prefix that fails to parse and keeps the last one that
            ' parsed. For example, "12a3" tries "1" and "12", fails on "12a", and returns "12".
            If 314159514 = SharedFns.ParseDbl(txt.Substring(0, loopCtr), 314159514) Then Exit For                     ' exit if invalid number is entered
            fmtStr = txt.Substring(0, loopCtr)
        Next
        Return fmtStr
    End Function

    '------------------------------------------------------------------------------------
    ' General Purpose Subroutines
    '------------------------------------------------------------------------------------ 
    Public Sub GotFocusTasks(ByRef txtBox As TextBox)
        ' Selecting all the text lets the first keystroke replace the whole entry.
        txtBox.Select(0, txtBox.Text.Length)
    End Sub

    '------------------------------------------------------------------------------------
    Public Sub GotFocusTasks(ByRef txtBox As TextBox, cursorAtEnd As Boolean)
        If cursorAtEnd Then
            ' This puts the caret at the end with nothing selected.
            txtBox.SelectionStart = txtBox.Text.Length
        Else
            GotFocusTasks(txtBox)
        End If
    End Sub

    '----------------------------------------------------------------- 
    ' KEY PRESS SUBROUTINES FOR TEXT BOX CONTROLS
    '-----------------------------------------------------------------  
    Public Function KeypressValidate_Date(ByRef sender As Object, e As TextCompositionEventArgs) As Integer
        ' DirectCast throws InvalidCastException if the sender is not a TextBox.
        Dim txtcntrl As TextBox = DirectCast(sender, TextBox)
        Return KeypressValidate_Date(txtcntrl, e)
    End Function

    '-----------------------------------------------------------------  
    Public Function KeypressValidate_Date(ByRef cntrl As TextBox, e As TextCompositionEventArgs) As Integer
        ' Routine verifies that a valid date has been entered into the input box
        'Note: Currently, Nothing is being passed from the calling module
        'Outputs: None.  It displays a formatted date as a mm/yy
        Dim chkDate As String, kpParm As String
        Dim inpBox As TextBox
        Dim textPos As Integer
        Dim textLen As Integer
        Dim retStat As Integer

        kpParm = ""
        chkDate = cntrl.Text
        ' Handled is set before any check, so the raw keystroke never reaches the box, even on the
        ' early returns. Only the text rebuilt by Chk_KeyPress is ever written.
        e.Handled = True

        ' The null and read-only checks come after Handled is set, so typing into a read-only box
        ' is swallowed.
        If cntrl Is Nothing OrElse cntrl.IsReadOnly Then Return 0
        inpBox = TryCast(e.OriginalSource, TextBox)
        ' The caret is read from and set on the element that raised the event.
        If inpBox Is Nothing Then Return 0

        ' The selection is captured before Text is replaced, because the new caret position is
        ' computed from the pre-edit values.
        textPos = inpBox.SelectionStart
        textLen = inpBox.SelectionLength

        ' Parse out any non-numeric characters from the input
        retStat = CntrlHelpers.Chk_KeyPress(e, "Date", kpParm)
        ' A result of -1 leaves text and caret untouched. A result of 0 means kpParm holds the
        ' complete new text. A result of 1 is the Enter key.
        If retStat <> -1 Then
            If retStat = 0 Then
                cntrl.Text = kpParm
                ' The new caret is the old one shifted by the change in length, plus the selection
                ' that was replaced. For example, in "123" with the caret at 1 and "23" selected,
                ' typing 9 gives "19": 1 + (2 - 3) + 2 = 2, which puts the caret after the 9.
                textPos += kpParm.Length - chkDate.Length + textLen
                If textPos < 0 Then textPos = 0
                inpBox.SelectionStart = textPos
            ElseIf retStat = 1 Then     ' 1 = Enter key pressed
                ' Chk if input date has been entered into the control
                If kpParm.Length = 0 OrElse Share_Rpts.Date_Chk(kpParm, 1S) Then
                    cntrl.Text = kpParm
                    cntrl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Else
                    cntrl.Focus()
                End If
            End If
        End If

        e.Handled = True
        Return retStat

    End Function

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_FileName(ByRef sender As Object, e As TextCompositionEventArgs)
        Dim txtcntrl As TextBox = DirectCast(sender, TextBox)
        Call KeypressValidate_FileName(txtcntrl, e)
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_FileName(ByRef cntrl As TextBox, e As TextCompositionEventArgs)
        ' Routine verifies that a valid filename has been entered into the input box
        'Note: Currently, Nothing is being passed from the calling module
        'Outputs: None.  It displays an acceptible filename
        Dim chkStr As String, kpParm As String
        Dim inpBox As TextBox
        Dim textPos As Integer
        Dim textLen As Integer
        Dim retStat As Integer

        ' we are only concerned about 0-9 & A-Z keys being pressed
        kpParm = ""
        chkStr = cntrl.Text
        e.Handled = True

        If cntrl Is Nothing OrElse cntrl.IsReadOnly Then Return
        inpBox = TryCast(e.OriginalSource, TextBox)
        If inpBox Is Nothing Then Return

        textPos = inpBox.SelectionStart
        textLen = inpBox.SelectionLength

        ' Parse out any non-numeric characters from the input
        retStat = CntrlHelpers.Chk_KeyPress(e, "FileName", kpParm)
        If retStat <> -1 Then
            If retStat = 0 Then                         ' BkSpace or Del key pressed
                cntrl.Text = kpParm
                ' The caret is shifted by the change in length plus the replaced selection, then
                ' clamped at zero.
                textPos += kpParm.Length - chkStr.Length + textLen
                If textPos < 0 Then
                    textPos = 0
                End If
                inpBox.SelectionStart = textPos
            ElseIf retStat = 1 Then                     ' Enter key pressed
                ' Enter moves focus on with no further check of the name.
                cntrl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
            End If
        End If

        e.Handled = True
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Integer(ByRef sender As Object, e As TextCompositionEventArgs)
        Dim txtcntrl As TextBox = DirectCast(sender, TextBox)
        Call KeypressValidate_Integer(txtcntrl, e)
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Integer(ByRef cntrl As TextBox, e As TextCompositionEventArgs)
        Dim kpParm As String
        Dim chkStr As String
        Dim inpBox As TextBox
        Dim retStat As Integer
        Dim textPos As Integer
        Dim textLen As Integer

        kpParm = ""
        chkStr = cntrl.Text
        e.Handled = True

        If cntrl Is Nothing OrElse cntrl.IsReadOnly Then Return
        inpBox = TryCast(e.OriginalSource, TextBox)
        If inpBox Is Nothing Then Return

        textPos = inpBox.SelectionStart
        textLen = inpBox.SelectionLength

        ' we are only concerned about 0-9 & A-Z keys being pressed
        retStat = CntrlHelpers.Chk_KeyPress(e, "Integer", kpParm)
        If retStat <> -1 Then
            If retStat = 0 Then                         ' BkSpace or Del key pressed
                ' The length cap is applied here because setting Text in code bypasses MaxLength.
                ' A MaxLength of 0 means no limit, so the cap is skipped.
                If kpParm.Length > cntrl.MaxLength AndAlso cntrl.MaxLength > 0 Then
                    SharedFns.SoundBeep()
                    kpParm = kpParm.Substring(0, cntrl.MaxLength)
                End If
                cntrl.Text = kpParm
                textPos += kpParm.Length - chkStr.Length + textLen
                If textPos < 0 Then textPos = 0
                inpBox.SelectionStart = textPos
            ElseIf retStat = 1 Then                     ' Enter key pressed
                ' -998877 is the fallback that marks a failed parse. An empty field also lets
                ' focus move on.
                If kpParm.Length = 0 OrElse -998877 <> SharedFns.ParseInt(kpParm, -998877) Then
                    cntrl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Else
                    cntrl.Focus()
                End If
            End If
        End If
        e.Handled = True
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Phone(ByRef sender As Object, e As TextCompositionEventArgs)
        Dim txtcntrl As TextBox = DirectCast(sender, TextBox)
        Call KeypressValidate_Phone(txtcntrl, e)
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Phone(ByRef cntrl As TextBox, e As TextCompositionEventArgs)
        ' This module validates the input key pressed and then displays the current 
        '   number in the passed control in the format "XXX_XXX_XXXX" (note: blank spaces
        '   are injected into the input string at the appropriate points)
        ' Note: when passing, if the "Enter" key is pressed by the user then the input in
        '   the control will be simply left as it is with no validation performed)
        ' Passed Values: The control containing or to contain the input
        ' Outputs: None.  It displays a formatted phone number
        Dim kpParm As String
        Dim chkStr As String
        Dim inpBox As TextBox
        Dim retStat As Integer
        Dim textPos As Integer
        Dim textLen As Integer

        ' we are only concerned about 0-9 & A-Z keys being pressed
        kpParm = ""
        chkStr = cntrl.Text
        e.Handled = True

        If cntrl Is Nothing OrElse cntrl.IsReadOnly Then Return
        inpBox = TryCast(e.OriginalSource, TextBox)
        If inpBox Is Nothing Then Return

        textPos = inpBox.SelectionStart
        textLen = inpBox.SelectionLength

        ' Parse out any non-numeric characters from the input
        retStat = CntrlHelpers.Chk_KeyPress(e, "Phone", kpParm)
        If retStat <> -1 Then
            If retStat = 0 Then             ' BkSpace or Del key pressed
                If kpParm.Length > cntrl.MaxLength AndAlso cntrl.MaxLength > 0 Then
                    SharedFns.SoundBeep()
                    kpParm = kpParm.Substring(0, cntrl.MaxLength)
                End If
                cntrl.Text = kpParm
                textPos += kpParm.Length - chkStr.Length + textLen
                If textPos < 0 Then textPos = 0
                inpBox.SelectionStart = textPos
            ElseIf retStat = 1 Then         ' Enter key pressed
                ' Enter moves focus on without checking the digits.
                cntrl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
            End If
        End If

        e.Handled = True
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Real(ByRef sender As Object, e As TextCompositionEventArgs)
        Dim txtcntrl As TextBox = DirectCast(sender, TextBox)
        Call KeypressValidate_Real(txtcntrl, e)
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Real(ByRef cntrl As TextBox, e As TextCompositionEventArgs)
        ' Based on the input key keycode and position of the cursor, the code within this
        '   module ensures that only properly formatted numeric strings can exist within 
        '   the input area
        ' Note: when passing, if the "Enter" key is pressed by the user then the input in
        '   the control will be simply left as it is with no validation performed)
        ' Passed Values: The control containing or to contain the input
        ' Outputs: None.  It updates the control with a correctly formatted number
        Dim kpParm As String
        Dim chkStr As String
        Dim inpBox As TextBox
        Dim retStat As Integer
        Dim textPos As Integer
        Dim textLen As Integer

        kpParm = ""
        chkStr = cntrl.Text
        e.Handled = True

        If cntrl Is Nothing OrElse cntrl.IsReadOnly Then Return
        inpBox = TryCast(e.OriginalSource, TextBox)
        If inpBox Is Nothing Then Return

        textPos = inpBox.SelectionStart
        textLen = inpBox.SelectionLength

        ' we are only concerned about 0-9 & A-Z keys being pressed
        retStat = CntrlHelpers.Chk_KeyPress(e, "Real", kpParm)
        If retStat <> -1 Then
            If retStat = 0 Then                         ' BkSpace or Del key pressed
                If kpParm.Length > cntrl.MaxLength AndAlso cntrl.MaxLength > 0 Then
                    SharedFns.SoundBeep()
                    kpParm = kpParm.Substring(0, cntrl.MaxLength)
                End If
                cntrl.Text = kpParm
                textPos += kpParm.Length - chkStr.Length + textLen
                If textPos < 0 Then textPos = 0
                inpBox.SelectionStart = textPos
            ElseIf retStat = 1 Then                     ' Enter key pressed
                ' As in the integer case, -998877 marks a failed parse, and an empty field is
                ' allowed to move on.
                If kpParm.Length = 0 OrElse -998877 <> SharedFns.ParseDbl(kpParm, -998877) Then
                    cntrl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Else
                    cntrl.Focus()
                End If
            End If
        End If
        e.Handled = True
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Text(ByRef sender As Object, e As TextCompositionEventArgs)
        Dim txtcntrl As TextBox = DirectCast(sender, TextBox)
        Call KeypressValidate_Text(txtcntrl, e)
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Text(ByRef cntrl As TextBox, e As TextCompositionEventArgs)
        'Routine verifies the input key press for each input into the text control
        Dim kpParm As String
        Dim chkStr As String
        Dim inpBox As TextBox
        Dim retStat As Integer
        Dim textPos As Integer
        Dim textLen As Integer

        kpParm = ""
        chkStr = cntrl.Text
        e.Handled = True

        If cntrl Is Nothing OrElse cntrl.IsReadOnly Then Exit Sub

        inpBox = TryCast(e.OriginalSource, TextBox)
        If inpBox Is Nothing Then Exit Sub

        textPos = inpBox.SelectionStart
        textLen = inpBox.SelectionLength

        ' we are only concerned about 0-9 & A-Z keys being pressed
        retStat = CntrlHelpers.Chk_KeyPress(e, "Text", kpParm)
        ' A -1 result falls through with Handled already True, so that key is swallowed.
        If retStat <> -1 Then
            If retStat = 0 Then     ' BkSpace or Del key pressed
                If kpParm.Length > cntrl.MaxLength AndAlso cntrl.MaxLength > 0 Then
                    SharedFns.SoundBeep()
                    kpParm = kpParm.Substring(0, cntrl.MaxLength)
                End If
                cntrl.Text = kpParm
                ' position cursor (need new positional value via the substraction)
                textPos += kpParm.Length - chkStr.Length + textLen
                ' The position is clamped at both ends, so it always falls within the text just
                ' written.
                If textPos < 0 Then
                    textPos = 0
                ElseIf textPos > inpBox.Text.Length Then
                    textPos = inpBox.Text.Length
                End If
                inpBox.SelectionStart = textPos
                e.Handled = True
                Exit Sub

            ElseIf retStat = 1 Then
                ' Enter moves focus to the next control in tab order.
                cntrl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                e.Handled = True
            End If
        End If
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Time(ByRef sender As Object, e As TextCompositionEventArgs)
        Dim txtcntrl As TextBox = DirectCast(sender, TextBox)
        Call KeypressValidate_Time(txtcntrl, e)
    End Sub

    '-----------------------------------------------------------------  
    Public Sub KeypressValidate_Time(ByRef cntrl As TextBox, e As TextCompositionEventArgs)
        ' Routine verifies that a valid time has been entered into the input box
        ' An invalid input in the form of an alpha character or punctuation in any
        '   position except the second input position returns a box beep and no input
        'Note: Currently, Nothing is being passed from the calling module
        ' Note: Format displayed is h:mm on a 12-hr clock w/o an am/pm distinction
        '-----------------------------------------------------------------  
        Dim fmtTime As String
        Dim chkStr As String
        Dim kpParm As String
        Dim inpBox As TextBox
        Dim tmeValue As Integer
        Dim retStat As Integer
        Dim textPos As Integer
        Dim textLen As Integer

        kpParm = ""
        ' Trimmed text is used for both the caret shift and the emptiness test on Enter. Leading
        ' or trailing spaces therefore do not count.
        chkStr = cntrl.Text.Trim      ' copy of current text in box

        e.Handled = True

        If cntrl Is Nothing OrElse cntrl.IsReadOnly Then Return
        inpBox = TryCast(e.OriginalSource, TextBox)
        If inpBox Is Nothing Then Return

        textPos = inpBox.SelectionStart
        textLen = inpBox.SelectionLength

        ' we are only concerned about 0-9 & A-Z keys being pressed
        retStat = CntrlHelpers.Chk_KeyPress(e, "Time", kpParm)
        If retStat <> -1 Then
            If retStat = 0 Then     ' BkSpace or Del key pressed
                cntrl.Text = kpParm
                textPos += kpParm.Length - chkStr.Length + textLen
                If textPos < 0 Then textPos = 0
                inpBox.SelectionStart = textPos
            ElseIf retStat = 1 Then
                ' Mode 2S is passed to Date_Chk here, where the date routine passes 1S.
                If kpParm.Length = 0 OrElse Share_Rpts.Date_Chk(kpParm, 2S) Then
                    ' Non-empty text that the helper reduces to nothing is rejected with a message
                    ' rather than silently cleared.
                    If kpParm.Length = 0 AndAlso chkStr.Length > 0 Then
                        fmtTime = "Please enter a valid time (for example 9:30 or 1:15)."
                        SharedFns.ShowMsg(fmtTime, "Invalid Time Entered")
                        cntrl.Focus()
                        Exit Sub
                    ElseIf kpParm.Length = 0 Then
                        ' A box that was blank and stays blank becomes time 0, then gets
                        ' formatted.
                        tmeValue = 0
                    Else
                        tmeValue = SharedFns.FmtTime(kpParm)
                    End If

                    ' This tests the text still in the box, not kpParm. An "A" there folds the
                    ' value below 1200, so 1215 becomes 15. The value 2400 is left unchanged.
                    If tmeValue <> 2400 AndAlso cntrl.Text.ToUpper.Contains("A") Then
                        tmeValue = tmeValue Mod 1200
                    End If
                    ' The value is always written back through FmtTime, so the box shows the
                    ' normalised form before focus leaves.
                    cntrl.Text = SharedFns.FmtTime(tmeValue)
                    cntrl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Else
                    fmtTime = "An invalid time has been entered." & CRLF _
                      & "Please correct this before proceeding."
                    SharedFns.ShowMsg(fmtTime, "Invalid Time Entry")
                    cntrl.Focus()
                End If
            End If
        End If

        e.Handled = True
    End Sub
End Module
