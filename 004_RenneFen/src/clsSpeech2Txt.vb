' Holds the text, caret position, recording flag and length limit that a Speech2Txt dialog works
' on. Show hands the instance to the dialog through its Data property and waits for the modal
' dialog to close. If the text was then set to the cancel marker, Show puts back the text from
' before the dialog opened. Option Compare Text makes that marker check case-insensitive.
Option Compare Text
Public Class clsSpeech2Txt
   Private lclcaretLocation As Integer
   Private lclisRecording As Boolean
   Private lclText As String
   Private lclMaxLength As Integer

   Public Property caretLocation As Integer
      Get
         Return lclcaretLocation
      End Get
      Set(value As Integer)
         ' Clamped to the bounds of the stored trimmed text, so the caret can sit no further than
         ' just after the last character.
         If (value < 0) Then
            value = 0
         ElseIf (value > lclText.Length) Then
            value = lclText.Length
         End If
         lclcaretLocation = value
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
         ' Clamped to the range 0–32768; New starts the limit at that upper bound.
         If (value < 0) Then
            value = 0
         ElseIf (value > 32768) Then
            value = 32768
         End If
         lclMaxLength = value
      End Set
   End Property

   Public Property Text As String
      Get
         Return lclText.Trim
      End Get
      Set(value As String)
         lclText = value.Trim
      End Set
   End Property

   Public Sub New()
      lclText = ""
      lclisRecording = True
      lclcaretLocation = 0
      lclMaxLength = 32768
   End Sub


   Public Sub Show()
      Dim tmpText As String = Me.lclText
      ''++++++++++++++++++++++++++++++++++++++++

      Dim SpchDial As New Speech2Txt
      SpchDial.Data = Me
      SpchDial.ShowDialog()

      ''------------------------------------------------------------------
      If (lclText = "<|Cancelled|>") Then
         lclText = tmpText
      End If
      Return
      ''------------------------------------------------------------------
   End Sub

End Class
