' A WPF progress window whose callers push a percentage through Set_Prog_Val and set optional left
' and right captions and the title through the other write-only properties. Each changed value
' forces a repaint by pumping the dispatcher in a nested frame, so the bar moves even while the
' caller keeps the UI thread busy. Placement and size are tracked by the location and size
' handlers and saved under the "ProgBar" key on closing.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Threading

Public Class ProgBar
    Dim lastTop As Integer = 0
    Dim lastLeft As Integer = 0
    Dim lastHt As Integer = 0
    Dim lastWid As Integer = 0

    Public Sub New()
        InitializeComponent()
        SetWindow("ProgBar", Me)
        ' Both captions stay hidden until their setters supply text.
        lbl_Left.Visibility = Visibility.Collapsed
        lbl_Right.Visibility = Visibility.Collapsed
    End Sub

    Private Sub ProgBar_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        SetWindowValues("ProgBar", lastHt, lastWid, lastTop, lastLeft)
    End Sub

    Private Sub ProgBar_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
    End Sub

    '''  A kludge, but a 'handy' way to keep track of last known window placement (when .Left is negative - i.e. not valid!)
    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub

    Public WriteOnly Property Set_Prog_Val() As Integer
        Set(value As Integer)
            ' Work happens only when the value changes, so repeating the same percentage skips the
            ' repaint.
            If FloodBar.Value <> value Then
                FloodBar.Focus()
                FloodBar.Value = value
                RefreshWindow()

                Dim ttl = Title
                ' Any existing " [..]" suffix is cut before the new one is added, so "Loading
                ' [40%]" with value 55 becomes "Loading [55%]".
                Dim ndx = ttl.IndexOf(" [")
                If ndx > -1 Then
                    ttl = ttl.Substring(0, ndx)
                End If
                ' The "##0" format always prints at least one digit, so 0 shows as "0%".
                ttl &= " [" & value.ToString("##0") & "%]"
                Title = ttl
            End If
        End Set
    End Property

    Public WriteOnly Property Set_Right_Cap() As String
        Set(value As String)
            lbl_Right.Text = value
            lbl_Right.Visibility = Visibility.Visible
        End Set
    End Property

    Public WriteOnly Property Set_Title() As String
        Set(value As String)
            Title = value
        End Set
    End Property

    Public WriteOnly Property Set_Left_Cap() As String
        Set(value As String)
            lbl_Left.Text = value
            lbl_Left.Visibility = Visibility.Visible
        End Set
    End Property

    ''' <summary>
    ''' Queues ExitFrames at Background priority, then PushFrame runs a nested message loop; because
    ''' Background is below render priority, pending layout and rendering finish before the callback
    ''' ends the frame.
    ''' </summary>
    Private Sub RefreshWindow()
        Dim frame = New DispatcherFrame()
        Dispatcher.CurrentDispatcher.BeginInvoke(DispatcherPriority.Background, New DispatcherOperationCallback(AddressOf ExitFrames), frame)
        Dispatcher.PushFrame(frame)
    End Sub

    Private Function ExitFrames(ByVal frame As Object) As Object
        ' Setting Continue to False makes the PushFrame call in RefreshWindow return.
        CType(frame, DispatcherFrame).Continue = False
        Return Nothing
    End Function
End Class
