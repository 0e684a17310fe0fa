Option Compare Text
Imports System
Imports System.Windows
Imports System.Windows.Media
Partial Public Class MsgWindow

    ' Created 2011-09-08 for Nurse's Aide Float
    ' Per their selections:
    '  Display a message window on the users screen that displays msg
    '  The cmd line argument will also specify the position the msg is displayed.  sTart in upper left corner
    '  Play a standard system sound
    '  Fade form to transparent after displayed
    '  Close and UnloadForm when done
    '  Do not wait for a response from the user

    Private lclDisplayTime As Integer = 5
    Private lclTitle As String = "Nurse's Aide Notification"
    Private lclDisplayText As String = "I hope you are having a great day..."
    Private lclPlaySound As Boolean = True
    Private lclTop As Integer = 25
    Private lclLeft As Integer = 75
    ''' <summary>
    ''' Must be one of the names listed in Clr2Brush; any other name falls back to AliceBlue.
    ''' </summary>
    Private lclBackcolor As String = "AliceBlue"

    ''' <summary>
    ''' WithEvents keeps the Tick handlers attached when these fields are later given new timer
    ''' objects.
    ''' </summary>
    Private WithEvents tmr_Show As New System.Windows.Threading.DispatcherTimer
    Private WithEvents tmr_Fade As New System.Windows.Threading.DispatcherTimer

    ' The storyboard and its animation live in Window.Resources, where XAML makes no field for them.
    Private ReadOnly Property FormFade As System.Windows.Media.Animation.Storyboard
        Get
            Return CType(Me.Resources("FormFade"), System.Windows.Media.Animation.Storyboard)
        End Get
    End Property

    Private ReadOnly Property AminFade As System.Windows.Media.Animation.DoubleAnimation
        Get
            Return CType(FormFade.Children(0), System.Windows.Media.Animation.DoubleAnimation)
        End Get
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Uses the default time; Window_Loaded sets it again after the command line has been read.
        tmr_Show.Interval = New System.TimeSpan(0, 0, lclDisplayTime)
        tmr_Show.IsEnabled = False

        ' Only the Seconds part of the storyboard duration is used. "0:0:3" gives 3, so the window
        ' closes as the fade ends. A duration of one minute or more would lose its minutes.
        tmr_Fade.Interval = New System.TimeSpan(0, 0, AminFade.Duration.TimeSpan.Seconds)
        tmr_Fade.IsEnabled = False

    End Sub

    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded

        ' CommandLineArgs leaves out the program name, so index 0 is the first switch.
        Dim ThisCommandLine As New Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase
        Dim cmd As Collections.ObjectModel.ReadOnlyCollection(Of String) = ThisCommandLine.CommandLineArgs

        ' Parse command line and save display settings
        Parse_CommandLine(cmd)

        With Me
            .Top = lclTop
            .Left = lclLeft
            .Background = Clr2Brush(lclBackcolor, Brushes.AliceBlue)
            lbl_Title.Content = lclTitle
            txt_Message.Text = lclDisplayText
        End With

        'If Play system sound is turned on, play "asterisk" sound.
        If lclPlaySound = True Then
            Dim Snd As New Microsoft.VisualBasic.Devices.Audio
            Snd.PlaySystemSound(System.Media.SystemSounds.Asterisk)
        End If

        ' Set again here because the /D value is known only after parsing.
        tmr_Show.Interval = New System.TimeSpan(0, 0, lclDisplayTime)
        tmr_Show.IsEnabled = True

    End Sub

    ''' <summary>
    ''' While the pointer is over the window both countdowns stop, even during a fade-out, so a
    ''' close already under way is cancelled.
    ''' </summary>
    Private Sub MsgWindow_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseEnter

        If tmr_Show IsNot Nothing Then
            tmr_Show.IsEnabled = False
        End If
        If tmr_Fade IsNot Nothing Then
            tmr_Fade.IsEnabled = False
        End If
        Me.BeginAnimation(UIElement.OpacityProperty, Nothing)
        Me.Opacity = 1

        ' Reset the timers
        tmr_Show = New System.Windows.Threading.DispatcherTimer
        ' The new timers start disabled; MouseLeave restarts only the display countdown.
        tmr_Show.Interval = New System.TimeSpan(0, 0, lclDisplayTime)
        tmr_Show.IsEnabled = False

        tmr_Fade = New System.Windows.Threading.DispatcherTimer
        tmr_Fade.Interval = New System.TimeSpan(0, 0, AminFade.Duration.TimeSpan.Seconds)
        tmr_Fade.IsEnabled = False

    End Sub

    ''' <summary>
    ''' Leaving restarts the full display time. When it runs out, ShutDown fades the window and
    ''' closes it again.
    ''' </summary>
    Private Sub MsgWindow_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Me.MouseLeave

        ' The field is Nothing after ShutDown has run, so a new timer is created.
        If tmr_Show Is Nothing Then

            tmr_Show = New System.Windows.Threading.DispatcherTimer
            tmr_Show.Interval = New System.TimeSpan(0, 0, lclDisplayTime)
        End If
        If tmr_Fade Is Nothing Then

            tmr_Fade = New System.Windows.Threading.DispatcherTimer
            tmr_Fade.Interval = New System.TimeSpan(0, 0, AminFade.Duration.TimeSpan.Seconds)
        End If

        tmr_Show.IsEnabled = True

    End Sub

    Private Sub cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_OK.Click

        ' User clicked "OK".
        ' Disable display timer and start the fade.  The fade timer then closes the window

        ShutDown()

    End Sub

    ''' <summary>
    ''' Fires once the fade-out has run for its full duration. Clearing the field makes any later
    ''' tick do nothing. Closing the only window ends the application.
    ''' </summary>
    Private Sub tmr_Fade_Tick(sender As Object, e As System.EventArgs) Handles tmr_Fade.Tick

        If tmr_Fade IsNot Nothing Then
            tmr_Fade.IsEnabled = False
            tmr_Fade = Nothing
            Me.Close()
        End If

    End Sub

    Private Sub tmr_Show_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Show.Tick

        'Display timer ran out.  IF timer still active,  close te form.
        If tmr_Show IsNot Nothing Then
            ShutDown()
        End If

    End Sub

    ''' <summary>
    ''' Option Compare Text makes these matches ignore case, so "red" gives Red. Names not listed
    ''' return dflt.
    ''' </summary>
    Public Function Clr2Brush(clr As String, ByVal dflt As System.Windows.Media.SolidColorBrush) As System.Windows.Media.SolidColorBrush

        Select Case clr
            Case Is = "AliceBlue"
                Clr2Brush = Brushes.AliceBlue
            Case Is = "AntiqueWhite"
                Clr2Brush = Brushes.AntiqueWhite
            Case Is = "Aquamarine"
                Clr2Brush = Brushes.Aquamarine
            Case Is = "Azure"
                Clr2Brush = Brushes.Azure
            Case Is = "Bisque"
                Clr2Brush = Brushes.Bisque
            Case Is = "Black"
                Clr2Brush = Brushes.Black
            Case Is = "Blue"
                Clr2Brush = Brushes.Blue
            Case Is = "Brown"
                Clr2Brush = Brushes.Brown
            Case Is = "CadetBlue"
                Clr2Brush = Brushes.CadetBlue
            Case Is = "Coral"
                Clr2Brush = Brushes.Coral
            Case Is = "Cyan"
                Clr2Brush = Brushes.Cyan
            Case Is = "DarkBlue"
                Clr2Brush = Brushes.DarkBlue
            Case Is = "DarkGray"
                Clr2Brush = Brushes.DarkGray
            Case Is = "DarkGreen"
                Clr2Brush = Brushes.DarkGreen
            Case Is = "DarkRed"
                Clr2Brush = Brushes.DarkRed
            Case Is = "Firebrick"
                Clr2Brush = Brushes.Firebrick
            Case Is = "ForestGreen"
                Clr2Brush = Brushes.ForestGreen
            Case Is = "Gold"
                Clr2Brush = Brushes.Gold
            Case Is = "Gray"
                Clr2Brush = Brushes.Gray
            Case Is = "Green"
                Clr2Brush = Brushes.Green
            Case Is = "Khaki"
                Clr2Brush = Brushes.Khaki
            Case Is = "LightBlue"
                Clr2Brush = Brushes.LightBlue
            Case Is = "LightGray"
                Clr2Brush = Brushes.LightGray
            Case Is = "LightGreen"
                Clr2Brush = Brushes.LightGreen
            Case Is = "LightSkyBlue"
                Clr2Brush = Brushes.LightSkyBlue
            Case Is = "Magenta"
                Clr2Brush = Brushes.Magenta
            Case Is = "Maroon"
                Clr2Brush = Brushes.Maroon
            Case Is = "NavajoWhite"
                Clr2Brush = Brushes.NavajoWhite
            Case Is = "Navy"
                Clr2Brush = Brushes.Navy
            Case Is = "Olive"
                Clr2Brush = Brushes.Olive
            Case Is = "Orange"
                Clr2Brush = Brushes.Orange
            Case Is = "PaleGreen"
                Clr2Brush = Brushes.PaleGreen
            Case Is = "Pink"
                Clr2Brush = Brushes.Pink
            Case Is = "Plum"
                Clr2Brush = Brushes.Plum
            Case Is = "PowderBlue"
                Clr2Brush = Brushes.PowderBlue
            Case Is = "Purple"
                Clr2Brush = Brushes.Purple
            Case Is = "Red"
                Clr2Brush = Brushes.Red
            Case Is = "RoyalBlue"
                Clr2Brush = Brushes.RoyalBlue
            Case Is = "Salmon"
                Clr2Brush = Brushes.Salmon
            Case Is = "SeaGreen"
                Clr2Brush = Brushes.SeaGreen
            Case Is = "Silver"
                Clr2Brush = Brushes.Silver
            Case Is = "SkyBlue"
                Clr2Brush = Brushes.SkyBlue
            Case Is = "Tan"
                Clr2Brush = Brushes.Tan
            Case Is = "Teal"
                Clr2Brush = Brushes.Teal
            Case Is = "Turquoise"
                Clr2Brush = Brushes.Turquoise
            Case Is = "Violet"
                Clr2Brush = Brushes.Violet
            Case Is = "White"
                Clr2Brush = Brushes.White
            Case Is = "Yellow"
                Clr2Brush = Brushes.Yellow
            Case Else : Return dflt
        End Select

    End Function

    ''' <summary>
    ''' The sound plays here as well, so with sound on it is heard when the window opens and again
    ''' when it closes.
    ''' </summary>
    Private Sub Fade(inOut As String)

        'If Play system sound is turned on, play "asterisk" sound.
        If lclPlaySound = True Then
            Dim Snd As New Microsoft.VisualBasic.Devices.Audio
            Snd.PlaySystemSound(System.Media.SystemSounds.Asterisk)
        End If

        Select Case inOut

            Case Is = "Out"
                ' From and To are changed on the shared animation, so later "In" calls also run
                ' from 1 to 0.
                AminFade.From = 1
                AminFade.To = 0
                FormFade.Begin(Me)

            Case Else ' Is = "In"
                FormFade.Begin(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Reads pairs of "/switch value". Only the first letter after the slash counts: "/Color Red"
    ''' is the same as "/C Red", and "/title x" sets the top position, not the title. Text that does
    ''' not follow a switch is ignored.
    ''' </summary>
    Public Sub Parse_CommandLine(ByRef cmd As Collections.ObjectModel.ReadOnlyCollection(Of String))

        Dim flg As String
        Dim Arg As String

        For argIdx As Integer = 0 To cmd.Count - 1
            ' If current command line command starts with a "/" identifier and
            ' is a flag argument (ie a title, color or position),  read the command line argument, and then increment item by 1.
            ' These are parameters that are expected after a switch.  Switches start with "/"
            If cmd.Item(argIdx).StartsWith("/") AndAlso argIdx < cmd.Count - 1 Then
                ' The appended "*" stops a bare "/" from failing in Substring. "*" matches no
                ' case, so the value after it is skipped.
                flg = (cmd.Item(argIdx) + "*").Substring(1, 1).ToUpper
                Arg = cmd.Item(argIdx + 1).Trim
                ' Skips past the value so it is not read as a switch.
                argIdx = argIdx + 1
                Select Case flg
                    Case Is = "C" ' backgroundColor
                        ' Empty or all-space values leave the default in place.
                        If Arg.Length > 0 Then
                            lclBackcolor = Arg
                        End If
                    Case Is = "D" ' lclDisplayTime
                        ' Seconds to display
                        If IsNumeric(Arg) Then
                            ' Non-numeric text leaves the default. Decimals are rounded to even, so
                            ' "2.5" gives 2.
                            lclDisplayTime = CInt(Arg)
                        End If
                    Case Is = "H" ' Title "H" for header rather than "T" since that's used for top setting
                        ' Ex "Reminder from Windows Task Scheduler!!"
                        If Arg.Length > 0 Then
                            lclTitle = Arg
                        End If
                    Case Is = "L" ' lclLeft
                        If IsNumeric(Arg) Then
                            lclLeft = CInt(Arg)
                        End If
                    Case Is = "S" ' lclPlaySound
                        ' An empty value becomes "N" and turns the sound off. "Yes" or "True" turn
                        ' it on, "No" or "False" turn it off, and any other first letter leaves it
                        ' unchanged.
                        Select Case (Arg + "N").Substring(0, 1).ToUpper
                            Case Is = "Y", Is = "T"
                                lclPlaySound = True
                            Case Is = "N", Is = "F"
                                lclPlaySound = False
                        End Select
                    Case Is = "T" '"TopRow"
                        If IsNumeric(Arg) Then
                            lclTop = CInt(Arg)
                        End If
                    Case Is = "X" ' display message (X may be shifted to capital case)
                        If Arg.Length > 0 Then
                            lclDisplayText = Arg
                        End If
                End Select

            End If
        Next

    End Sub

    ''' <summary>
    ''' Stops the display countdown, starts the fade-out, and leaves tmr_Fade to close the window
    ''' after the fade duration, so the window does not vanish at once.
    ''' </summary>
    Public Sub ShutDown()

        If tmr_Show IsNot Nothing Then
            tmr_Show.IsEnabled = False
            tmr_Show = Nothing
        End If

        Fade("Out")

        tmr_Fade.IsEnabled = True

    End Sub

End Class
