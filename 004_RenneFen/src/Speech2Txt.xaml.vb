' Dictates speech into a text box, inserting each recognized word at a tracked caret position and
' returning the edited text through a clsSpeech2Txt object. A caller can set Data before the
' window loads. Loaded then pads the text around the caret, syncs the caret and starts continuous
' dictation. SpeechRecognized splices words in at lclcaretLocation, and the key and mouse handlers
' resync that caret and lastword from the box. Finish or Cancel stops the recognizer and writes
' text, caret and recording state back into the same Data object before closing.
Imports System.Speech.Recognition
Imports System.Windows
Imports System.Windows.Input
Imports GARROTIA_DBAcc

Public Class Speech2Txt

    ''' <summary>
    ''' Insertion point for dictated words, kept apart from the text box caret. Only
    ''' setCursorLocation resyncs it from the box, and each inserted word advances it by its length.
    ''' </summary>
    Private lclcaretLocation As Integer
    Private lclData As clsSpeech2Txt
    Private lclisRecording As Boolean
    Private lclMaxLength As Integer
    ''' <summary>
    ''' Holds either the last non-blank character before the caret or the last inserted word. Its
    ''' first character decides whether the next word is capitalized.
    ''' </summary>
    Private lastword As String

    Private WithEvents recognizer As SpeechRecognitionEngine
    Private dictationGrammar As DictationGrammar
    Private lastTop As Integer = 0
    Private lastLeft As Integer = 0
    Private lastHt As Integer = 0
    Private lastWid As Integer = 0

    Public Property caretLocation As Integer
        Get
            Return lclcaretLocation
        End Get
        Set(value As Integer)
            ' Clamps to 0..current text length, so for a 10-character box a value of 15 is stored
            ' as 10.
            If value < 0 Then
                value = 0
            ElseIf value > txt_Input.Text.Length Then
                value = txt_Input.Text.Length
            End If
            lclcaretLocation = value
        End Set
    End Property

    Public Property Data As clsSpeech2Txt
        Get
            Return lclData
        End Get
        Set(value As clsSpeech2Txt)
            ' Writes the fields directly, so the caret and MaxLength clamps are bypassed. The text
            ' is trimmed on its way into the box. This same object receives the result on Finish
            ' or Cancel.
            lclData = value
            Me.Text = lclData.Text
            lclcaretLocation = lclData.caretLocation
            lclisRecording = lclData.isRecording
            lclMaxLength = lclData.MaxLength
        End Set
    End Property

    Public Property isRecording As Boolean
        Get
            Return lclisRecording
        End Get
        Set(value As Boolean)
            lclisRecording = value
        End Set
    End Property

    Public Property MaxLength As Integer
        Get
            Return lclMaxLength
        End Get
        Set(value As Integer)
            ' Limits to 0..32768, the constructor's default. SpeechRecognized beeps instead of
            ' inserting a word that would pass it.
            If value < 0 Then
                value = 0
            ElseIf value > 32768 Then
                value = 32768
            End If
            lclMaxLength = value
        End Set
    End Property

    Public Property Text() As String
        Get
            ' Trimmed on both read and write, so outer spaces in the box never reach the caller.
            Return txt_Input.Text.Trim
        End Get
        Set(value As String)
            txt_Input.Text = value.Trim
        End Set
    End Property

    Sub New()

        InitializeComponent()

        Call SetWindow("Speech2Txt", Me)

        ' Recording is on by default, but the engine is only prepared here. setRecording in Loaded
        ' actually starts it.
        lclisRecording = True
        cmd_Mic.Content = "Stop _Recording"
        lclcaretLocation = 0
        lclMaxLength = 32768
        lastword = ""

        lclData = New clsSpeech2Txt
        lclData.isRecording = lclisRecording
        lclData.caretLocation = lclcaretLocation
        '=================================================
        recognizer = New SpeechRecognitionEngine()
        dictationGrammar = New DictationGrammar()
        recognizer.SetInputToDefaultAudioDevice()
        recognizer.UnloadAllGrammars()
        recognizer.LoadGrammar(dictationGrammar)
        '=================================================
    End Sub

    Private Sub Speech2Txt_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Pads so new words stay apart from existing text. At caret 0 a space is prepended, since
        ' the first dictated word gets no space of its own. Near the end the caret snaps to the
        ' end. Otherwise a space is inserted unless the character at caret+1 is listed; e.g.
        ' "hello world" with caret 5 checks 'w' and becomes "hello" & " " & " world".
        If lclcaretLocation = 0 Then
            If txt_Input.Text.Length > 0 Then txt_Input.Text = " " & txt_Input.Text
        ElseIf lclcaretLocation + 1 >= txt_Input.Text.Length Then
            If txt_Input.Text.Length > 0 Then lclcaretLocation = txt_Input.Text.Length
        Else
            If Not " )]}'""".Contains(txt_Input.Text.Substring(lclcaretLocation + 1, 1)) Then
                txt_Input.Text = txt_Input.Text.Substring(0, lclcaretLocation) & " " & txt_Input.Text.Substring(lclcaretLocation)
            End If
        End If
        txt_Input.SelectionStart = lclcaretLocation
        txt_Input.SelectionLength = 0
        ' Rebuilds caret and lastword from the selection just set.
        setCursorLocation()

        setRecording(lclisRecording)
        txt_Input.Focus()

    End Sub

    Private Sub cmd_Cancel_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Cancel.Click

        setRecording(False)
        lclData.caretLocation = 0
        lclData.isRecording = False
        ' Marker text tells the caller the dialog was cancelled.
        lclData.Text = "<|Cancelled|>"
        Me.Close()

    End Sub

    Private Sub cmd_Finish_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Finish.Click

        setRecording(False)
        ' Taken from the box selection, so it reflects where the user last left the caret.
        lclData.caretLocation = txt_Input.SelectionStart
        lclData.isRecording = lclisRecording
        lclData.Text = txt_Input.Text.Trim
        Me.Close()

    End Sub

    Private Sub cmd_Mic_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Mic.Click

        lclisRecording = Not lclisRecording
        setRecording(lclisRecording)

    End Sub

    Private Sub recognizer_SpeechHypothesized(sender As Object, e As SpeechHypothesizedEventArgs) Handles recognizer.SpeechHypothesized

        Dim str As String = e.Result.Text

    End Sub

    Private Sub recognizer_SpeechRecognized(sender As Object, e As SpeechRecognizedEventArgs) Handles recognizer.SpeechRecognized

        Dim str As String = e.Result.Text
        Dim strLen As Integer = str.Length
        If strLen = 0 Then Exit Sub

        ' Deletes a selection first so dictation replaces it; lclcaretLocation is not moved by
        ' this step.
        If txt_Input.SelectionLength > 0 Then
            txt_Input.Text = txt_Input.Text.Substring(0, txt_Input.SelectionStart) & txt_Input.Text.Substring(txt_Input.SelectionStart + txt_Input.SelectionLength)
        End If

        For Each lclstr As String In str.Split({" "c})
            str = lclstr
            ' Checked per word, so when a phrase passes MaxLength partway, the words already
            ' inserted stay and one beep sounds.
            If lclMaxLength < txt_Input.Text.Length + str.Length Then
                SharedFns.SoundBeep()
                Exit Sub
            End If

            ' Process next word
            If (".?!" & CRLF).Contains(((lastword & " ").Substring(0, 1))) Then
                ' Runs when lastword begins with ., ?, ! or a CRLF character; an empty lastword
                ' becomes a space and leaves the word alone. E.g. lastword "." and "hello" gives
                ' "Hello".
                str = str.Substring(0, 1).ToUpper & (str & " ").Substring(1).Trim
            End If
            lastword = str
            If Not lclcaretLocation = 0 Then
                ' Adds a separating space unless the word opens with punctuation or a closing
                ' bracket, so "," attaches to the previous word.
                If Not (".,:;)]}?!" & CRLF).Contains(str.Substring(0, 1)) Then str = " " & str
            End If

            ' E.g. caret 0 in " foo" with "hi there": "hi" gives "hi foo", caret 2; then " there"
            ' gives "hi there foo", caret 8.
            If lclcaretLocation = 0 Then
                txt_Input.Text = str & txt_Input.Text
            ElseIf lclcaretLocation >= txt_Input.Text.Length Then
                txt_Input.Text = txt_Input.Text & str
            Else
                txt_Input.Text = txt_Input.Text.Substring(0, lclcaretLocation) & str & txt_Input.Text.Substring(lclcaretLocation)
            End If
            lclcaretLocation += str.Length
            strLen += str.Length
        Next

    End Sub

    Private Sub txt_Input_KeyUp(sender As Object, e As KeyEventArgs) Handles txt_Input.KeyUp
        setCursorLocation()
    End Sub
    Private Sub txt_Input_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles txt_Input.PreviewMouseLeftButtonUp
        ' The last word will be assigned according to new position of cursor...
        setCursorLocation()
    End Sub
    ''' <summary>
    ''' Sets lastword to the last non-blank character before the caret, e.g. "Done. " with caret 6
    ''' gives ".", so the next dictated word is capitalized.
    ''' </summary>
    Private Sub setCursorLocation()
        ' Take the cursor location from where ever the user clicked...
        lclcaretLocation = txt_Input.SelectionStart
        If lclcaretLocation > 0 Then
            ' Change the last word
            Dim str = txt_Input.Text.Substring(0, lclcaretLocation).Trim
            If str.Length > 0 Then
                lastword = str.Substring(str.Length - 1)
            Else
                lastword = ""
            End If
        Else
            lastword = ""
        End If

    End Sub

    ''' <summary>
    ''' RecognizeMode.Multiple keeps recognizing phrases until RecognizeAsyncStop. The audio input
    ''' is reattached each time recording starts.
    ''' </summary>
    Private Sub setRecording(isRecording As Boolean)
        If isRecording Then
            cmd_Mic.Content = "Stop _Recording"
            recognizer.SetInputToDefaultAudioDevice()
            recognizer.RecognizeAsync(RecognizeMode.Multiple)
        Else
            cmd_Mic.Content = "_Record"
            recognizer.RecognizeAsyncStop()
        End If
    End Sub

End Class
