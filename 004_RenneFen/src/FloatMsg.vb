Imports system
Imports System.IO
''' <summary>
''' Describes one notification and shows it through NA_AsyncMsg.exe, or beeps when that program is
''' absent.
''' </summary>
Public Class FloatMsg
   ''' <summary>
   ''' Sent to the helper as the /D switch, only when above zero; both constructors start it at 5.
   ''' </summary>
   Private lclDisplayTime As Integer
   Private lclTitle As String
   Private lclDisplayText As String
   Private lclPlaySound As Boolean
   ''' <summary>
   ''' The Top and Left setters raise values below 10 to 10, and the constructors use 25 and 75. So
   ''' Show's not-negative checks always pass for these fields, and /T and /L are always sent.
   ''' </summary>
   Private lclTop As Integer
   Private lclLeft As Integer
   ''' <summary>
   ''' Sent after /C without quotes. Show skips the switch when this is empty or only whitespace.
   ''' </summary>
   Private lclBackcolor As String

   ''+++++++++++++++++++++++++++++++++++++++++++++
   Public Sub New()
      ''---------------------------------------------------
      Me.lclDisplayTime = 5
      ' Sent quoted after /H. Embedded double quotes are escaped as \" first.
      Me.lclTitle = "Nurse's Aide Notification"
      Me.lclDisplayText = "I hope you are having a good day..."
      Me.lclPlaySound = True ''Default
      Me.lclTop = 25
      Me.lclLeft = 75
      Me.lclBackcolor = "AliceBlue"
      ''---------------------------------------------------
   End Sub
   ''++++++++++++++++++++++++++++++++++++++++++++
   Public Sub New(ByVal msg As String)
      ''------------------------------------------------------------
      Me.lclDisplayTime = 5
      Me.lclTitle = "Nurse's Aide Notification"
      ' Same defaults as New(). msg is used as given and must not be Nothing by the time Show
      ' runs.
      Me.lclDisplayText = msg
      Me.lclPlaySound = True ''Default
      Me.lclTop = 25
      Me.lclLeft = 75
      Me.lclBackcolor = "AliceBlue"
   End Sub
   ''+++++++++++++++++++++++++++++++++++++++++++

   Public Property Backcolor As String
      Get
         Return lclBackcolor
      End Get
      Set(value As String)
         Me.lclBackcolor = value
      End Set
   End Property

   Public Property DisplayText As String
      Get
         Return lclDisplayText
      End Get
      Set(value As String)
         Me.lclDisplayText = value
      End Set
   End Property

   Public Property DisplayTime As Integer
      Get
         Return lclDisplayTime
      End Get
      Set(value As Integer)
         ' Not validated here; Show sends /D only when the value is above zero.
         Me.lclDisplayTime = value
      End Set
   End Property

   Public Property Left As Integer
      Get
         Return lclLeft
      End Get
      Set(value As Integer)
         ''-------------------------------------------
         If (value < 10) Then
            ' Values under 10 become 10, as in Top. The constructors assign their defaults
            ' directly.
            value = 10
         End If
         Me.lclLeft = value
         ''-------------------------------------------
      End Set
   End Property

   ''' <summary>
   ''' Drives two things: the /S switch (T or F) when the helper exists, and whether the fallback
   ''' beep plays when it does not.
   ''' </summary>
   Public Property PlaySound As Boolean
      Get
         Return lclPlaySound
      End Get
      Set(value As Boolean)
         lclPlaySound = value
      End Set
   End Property

   Public Property Title As String
      Get
         Return lclTitle
      End Get
      Set(value As String)
         Me.lclTitle = value
      End Set
   End Property

   Public Property Top As Integer
      Get
         Return lclTop
      End Get
      Set(value As Integer)
         ''--------------------------------------------------
         If (value < 10) Then
            ' For example, Top = 3 stores 10 and Top = 40 stores 40. Negative values also become
            ' 10.
            value = 10
         End If
         Me.lclTop = value
         '' ------------------------------------------------
      End Set
   End Property
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Sub Show()
      ''---------------------------------------------------------------------
      Dim lclNA_AsyncMsgExe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NA_AsyncMsg.exe")
      ''---------------------------------------------------------------------
      If (File.Exists(lclNA_AsyncMsgExe)) Then
         ''---------------------------------------------------------------
         Dim lclStartParams As String = ""
         ''---------------------------------------------------------------
         If (Not lclBackcolor.Trim.Length = 0) Then
            lclStartParams = lclStartParams & " /C " & lclBackcolor
         End If
         ''--------------------------------------------------------------------------
         If (Not lclDisplayTime <= 0) Then
            ' A DisplayTime of 0 or -2 leaves /D out entirely, rather than sending a non-positive
            ' number.
            lclStartParams = lclStartParams & " /D " & lclDisplayTime.ToString
         End If
         ''----------------------------------------------------------------
         If (Not lclTitle.Trim.Length = 0) Then
            ' Each embedded double quote becomes \" so it stays inside the quoted argument. For
            ' example, a title of Say "Hi" is sent as /H "Say \"Hi\"".
            lclStartParams = lclStartParams & " /H """ & lclTitle.Replace("""", "\""") & """"
         End If
         ''--------------------------------------------------------------
         If (Not lclLeft < 0) Then
            ' /S follows this check and is always appended, so the helper receives the sound
            ' choice even when PlaySound is False.
            lclStartParams = lclStartParams & " /L " & lclLeft.ToString
         End If
      ''--------------------------------------------------------------
         lclStartParams = lclStartParams & " /S " & If(lclPlaySound, "T", "F")
      ''--------------------------------------------------------------
         If (Not lclTop < 0) Then
            ' /T comes after /S and before /X. The Using block after the text switch disposes only
            ' the Process object returned by Process.Start.
            lclStartParams = lclStartParams & " /T " & lclTop.ToString
         End If
         ''--------------------------------------------------------------
         If (Not lclDisplayText.Trim.Length = 0) Then
            ' Title and text are wrapped in quotes so their spaces stay one argument; the colour
            ' is passed unquoted. Show returns without waiting for the helper to exit.
            lclStartParams = lclStartParams & " /X """ & lclDisplayText.Replace("""", "\""") & """"
         End If
         ''-----------------------------------------------------------------
         Using OSObject As System.Diagnostics.Process = System.Diagnostics.Process.Start(lclNA_AsyncMsgExe, lclStartParams)
         End Using
      Else
         ''----------------------------------------------------------
         If (lclPlaySound) Then
            ' Only reached when NA_AsyncMsg.exe is not in the program's folder. With PlaySound off,
            ' nothing is shown or heard.
            Dim AudioObj As New Devices.Audio
            ' The fallback beep carries no title or text, so the notification's content is lost
            ' when the helper is absent.
            AudioObj.PlaySystemSound(System.Media.SystemSounds.Beep)
         End If
         ''----------------------------------------------------------
      End If
      ''---------------------------------------------------------------------
   End Sub
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
End Class
