''' <summary>
''' Shows a notification by starting NA_AsyncMsg.exe with switch arguments. Without that program,
''' the only output is a beep when PlaySound is set.
''' </summary>
Public Class FloatMsg
    Private lclDisplayTime As Integer = 5
    Private lclTitle As String = "Nurse's Aide Notification"
    Private lclDisplayText As String = "I hope you are having a good day..."
    Private lclPlaySound As Boolean = True
    Private lclTop As Integer = 25
    Private lclLeft As Integer = 75

    Private lclBackcolor As String = "AliceBlue"

    Public Sub New()

    End Sub

    Public Sub New(msg As String)

        lclDisplayText = msg

    End Sub

    Public Property Backcolor As String
        Get
            Return lclBackcolor
        End Get
        Set(value As String)
            lclBackcolor = value
        End Set
    End Property
    Public Property DisplayText As String
        Get
            Return lclDisplayText
        End Get
        Set(value As String)
            lclDisplayText = value
        End Set
    End Property
    ' Mark amaout of time to display (seconds)
    Public Property DisplayTime As Integer
        Get
            Return lclDisplayTime
        End Get
        Set(value As Integer)
            lclDisplayTime = value
        End Set
    End Property
    ' Mark distance from left side of screen
    Public Property Left As Integer
        Get
            Return lclLeft
        End Get
        Set(value As Integer)
            ' Values below 10 are raised to 10, so the ">= 0" check in Show always passes.
            If value < 10 Then value = 10
            lclLeft = value
        End Set
    End Property
    ' Should a sound be played at display time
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
            lclTitle = value
        End Set
    End Property
    ' Mark distance from top of screen
    Public Property Top As Integer
        Get
            Return lclTop
        End Get
        Set(value As Integer)
            If value < 10 Then value = 10
            lclTop = value
        End Set
    End Property
    Public Sub Show()
        ' The program is looked up in the application's base directory.
        Dim execName As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NA_AsyncMsg.exe")
        If IO.File.Exists(execName) Then
            Dim args As String = ""

            ' /C for color
            If lclBackcolor.Trim.Length > 0 Then args &= " /C " & lclBackcolor
            ' /D for Display time (seconds)
            If lclDisplayTime > 0 Then args &= " /D " & lclDisplayTime.ToString
            ' /H for Heading (Title)
            If lclTitle.Trim.Length > 0 Then args &= " /H " & """" & lclTitle.Replace("""", "\""") & """"
            ' /L for left side distance from edge
            If lclLeft >= 0 Then args &= " /L " & lclLeft.ToString
            ' /S to play sound or not
            args &= " /S " & If(lclPlaySound, "T", "F")
            ' /T Top side distance from edge
            If lclTop >= 0 Then args &= " /T " & lclTop.ToString
            ' /X to display msg 
            If lclDisplayText.Trim.Length > 0 Then args &= " /X " & """" & lclDisplayText.Replace("""", "\""") & """"

            ' Show returns without waiting for the message program to finish.
            Using proc As Process = Process.Start(execName, args)
            End Using
        Else
            If lclPlaySound Then
                Dim csound As New Microsoft.VisualBasic.Devices.Audio()
                csound.PlaySystemSound(System.Media.SystemSounds.Beep)
            End If
        End If

    End Sub

End Class
