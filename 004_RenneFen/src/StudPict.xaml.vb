' Shows a student's ID, date of birth and picture in a window that closes itself after a set
' number of seconds. The constructor restores saved window placement and starts a dispatcher
' timer. The caller sets StudRec before the window loads, and may set DisplayTime to retune the
' running timer. Location and size events keep the latest bounds, which the closing handler saves.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports NAV4_DBAcc

Public Class StudPict

    Private lastTop As Integer = 0
    Private lastLeft As Integer = 0

    Private lastHt As Integer = 0
    Private lastWid As Integer = 0
    Private lclDisplayTime As Integer = 5
    Private lclStudRec As Student = New Student()
    WithEvents tmr_ShutDown As System.Windows.Threading.DispatcherTimer

    Public WriteOnly Property DisplayTime As Integer
        Set(value As Integer)
            lclDisplayTime = value
            ' Zero or negative values are stored but leave the interval unchanged; a value of 12
            ' gives a 12-second interval.
            If tmr_ShutDown IsNot Nothing AndAlso lclDisplayTime > 0 Then
                tmr_ShutDown.Interval = New TimeSpan(0, 0, lclDisplayTime)
            End If
        End Set
    End Property

    Public WriteOnly Property StudRec As Student
        Set(value As Student)
            lclStudRec = value
        End Set
    End Property

    Private Sub StudPict_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        'Set Forms values based on what was save at time form closed
        Call SetWindowValues("StudPict", lastHt, lastWid, lastTop, lastLeft)
    End Sub

    Private Sub StudPict_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Dim StudRecLcl As Student = lclStudRec
        Dim PictFile As String

        lbl_StudID.Content = "Student ID: " & StudRecLcl.Student_ID
        ' Dates up to 1/3/1900 count as no date, so only the caption shows; 3/7/2004 displays as
        ' "3/7/04".
        If StudRecLcl.Date_of_Birth > #1/3/1900# Then
            lbl_DOB.Content = "Date of Birth: " & StudRecLcl.Date_of_Birth.ToString("M/d/yy")
        Else
            lbl_DOB.Content = "Date of Birth: "
        End If

        PictFile = Get_Stud_Pict(lclStudRec)

        ' An empty path clears the image; otherwise the path must be absolute or the Uri
        ' constructor throws.
        If (0 < PictFile.Length) Then
            img_Pict.Source = New BitmapImage(New Uri(PictFile, UriKind.Absolute))
        Else
            ' Set the Image
            img_Pict.Source = Nothing
        End If

    End Sub

    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        ' Mod 10000 keeps the stored position below five digits; a Top of 10250 is kept as 250.
        lastTop = Top Mod 10000
        lastLeft = Left Mod 10000
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        'NOTE: .ActualHeight is in reference to the layout pane within the object on the form
        lastHt = ActualHeight Mod 10000
        lastWid = ActualWidth Mod 10000
    End Sub

    Private Sub tmr_ShutDown_Tick(sender As Object, e As EventArgs) Handles tmr_ShutDown.Tick

        Try
            If Not tmr_ShutDown.IsEnabled Then Exit Sub 'Timer has expired or been closed, so leave
            ' The timer is stopped before closing so that it cannot tick again against a closed
            ' window.
            tmr_ShutDown.Stop()
            tmr_ShutDown.IsEnabled = False

            Close()
        Catch ex As Exception
            Call DorvaLor.Share_Rpts.Put2LogFile("StudPict.tmr_ShutDown_Tick: Error - " & ex.Message)
        End Try

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call SetWindow("StudPict", Me)

        tmr_ShutDown = New System.Windows.Threading.DispatcherTimer()
        AddHandler tmr_ShutDown.Tick, AddressOf tmr_ShutDown_Tick
        ' This uses the default of 5 seconds, because DisplayTime can only be set after
        ' construction.
        tmr_ShutDown.Interval = New TimeSpan(0, 0, lclDisplayTime)
        tmr_ShutDown.IsEnabled = True
        tmr_ShutDown.Start()

    End Sub

End Class
