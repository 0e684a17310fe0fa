Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Threading
Imports NAV4_DBAcc


Public Class ViewRpt
    Dim lastTop As Integer = 0
    Dim lastLeft As Integer = 0
	Dim lastHt As Integer = 0
	Dim lastWid As Integer = 0
    Dim rpt As New NABaseRpt

    Public Sub New()
        InitializeComponent()
        SetWindow("ViewRpt", Me)
    End Sub

    Private Sub ViewRpt_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        SetWindowValues("ViewRpt", lastHt, lastWid, lastTop, lastLeft)
    End Sub


	Private Sub ViewRpt_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        SetRptLocation()
        arViewer.LoadDocument(rpt.Document)
    End Sub

	''' <summary>
	''' Set this before Loaded, or the NABaseRpt created with the window is shown.
	''' </summary>
	Public Property AR_Report() As NABaseRpt
		Get
			Return rpt
		End Get
		Set(ByVal Value As NABaseRpt)
			rpt = Value
		End Set
    End Property

    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        'With Screen(s) you can get negative location values (sometimes? maybe someday I'll figure out why)
        'So fix them
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub

    Private Sub SetRptLocation()
        'Gets mostly good Windows location
        Dim cmpHt As Integer = Forms.SystemInformation.CaptionHeight
        Dim brdr As Integer
        Dim i As Integer
        Dim maxHt As Integer
        Dim ntop As Integer
        Dim nleft As Integer
        Dim vfmt As Integer
        Dim j As Integer
        Dim winCnt As Integer
        Dim Ofrm As Window

        brdr = Forms.SystemInformation.Border3DSize.Height * 2
        ' One step is a title bar plus two 3D borders, e.g. caption 23 and border 2 give 23 + 4 =
        ' 27.
        vfmt = cmpHt + brdr

        maxHt = Forms.SystemInformation.PrimaryMonitorSize.Height - vfmt
        If maxHt < 10 Then
            'probably have a Windows scaling situation where system thinks we have a large screen when in fact we have a tiny screen
            maxHt = 600
        End If
        ntop = lastTop
        nleft = lastLeft
        j = 0

        ' At most ten passes, so a window moves at most ten steps from its start.
        Do
            winCnt = 0
            For i = 0 To System.Windows.Application.Current.Windows.Count - 1
                Ofrm = System.Windows.Application.Current.Windows.Item(i)
                If TypeOf Ofrm Is ViewRpt AndAlso Not Ofrm.Equals(Me) Then
                    winCnt += 1
                    ' A viewer whose Top lies within one step above or below ntop counts as
                    ' overlapping, so this spot is taken.
                    If ntop > Ofrm.Top - vfmt AndAlso ntop < Ofrm.Top + vfmt Then
                        Exit For
                    End If
                End If
                Ofrm = Nothing
            Next i

            ' i equals Count only when the For ran to its end without Exit For, so no other viewer
            ' is near ntop and this spot is free.
            If winCnt = 0 OrElse i = System.Windows.Application.Current.Windows.Count Then 'first such window or the last checked point in search was not an other similar window
                Exit Do
            Else  'did find a preceding window; incr vertic & interior pos and restart search
                ntop += vfmt
                nleft += vfmt
            End If

            j += 1
        Loop Until j > 9

        ' Both coordinates are tested against the height limit, and a value past it restarts at
        ' 100.
        If ntop > maxHt Then ntop = 100
        If nleft > maxHt Then nleft = 100

        Me.Top = ntop
        Me.Left = nleft
    End Sub

    Private Sub tsbPrint_Click(sender As Object, e As EventArgs)

    End Sub
End Class
