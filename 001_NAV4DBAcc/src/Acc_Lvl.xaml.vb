' Shows a login window that collects a SQL user ID and password and returns them, with the chosen
' server and database, through PassData as one tab-separated string, or an empty string on cancel.
' The caller reports failed attempts by setting Remote_Cmd, and SetProgress turns that count into
' status text, progress and a cleared password, or closes the window once the count leaves the
' range 0 to 3. Ctrl+D opens dbselect, which reads ServerList and DataSource from this window and
' writes DataSource and InitialCatalog back through its properties. The window position and size
' are tracked as they change and saved when the window closes. Option Compare Text makes the "="
' string tests here case-insensitive, but String.Contains stays case-sensitive, which is why the
' server-list check upper-cases both sides.
Option Compare Text

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports NAV4_Shared
Imports NAV4_StartDB


Public Class Acc_Lvl
    Implements IDisposable

    ''' <summary>
    ''' The last position and size, kept by the LocationChanged and SizeChanged handlers and saved
    ''' on closing; they stay 0 if those events never fire.
    ''' </summary>
    Private lastTop As Integer = 0
    Private lastLeft As Integer = 0
    Private lastHt As Integer = 0
    Private lastWid As Integer = 0

    ''' <summary>
    ''' Count of failed attempts as last set through Remote_Cmd; when it is above zero, Loaded puts
    ''' focus on the user ID rather than the password.
    ''' </summary>
    Private cntr As Integer = 0

    Private lclCanceled As Boolean = False
    ''' <summary>
    ''' Starts True and stays True while the window is open; the OK and Cancel paths clear it, and
    ''' Remote_Cmd sets it again after a retry.
    ''' </summary>
    Private lclIsProcessing As Boolean = True
    ''' <summary>
    ''' Pipe-delimited server names, for example "SRV1|SRV2|". While this is non-empty, Enter in the
    ''' password box and focus on OK do not submit automatically.
    ''' </summary>
    Private lclServers As String = ""

    Private lclInitialCatalog As String = ""
    Private lclDataSource As String = ""

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetWindow("Acc_Lvl", Me)
    End Sub

    Public Property Canceled() As Boolean
        Get
            Return lclCanceled
        End Get
        Set(ByVal Value As Boolean)
            lclCanceled = Value
        End Set
    End Property

    Public Property DataSource() As String
        Get
            Return lclDataSource
        End Get
        Set(ByVal value As String)
            lclDataSource = value
        End Set
    End Property

    Public Property InitialCatalog() As String
        Get
            Return lclInitialCatalog
        End Get
        Set(ByVal value As String)
            lclInitialCatalog = value
        End Set
    End Property

    Public Property IsProcessing() As Boolean
        Get
            Return lclIsProcessing
        End Get
        Set(ByVal Value As Boolean)
            lclIsProcessing = Value
        End Set
    End Property

    ''' <summary>
    ''' -999 leaves everything unchanged. For example, 2 stores the count, shows "Second attempt not
    ''' successful!" and moves focus to the password if a user ID is present. 4 makes SetProgress
    ''' cancel the window and return False, so focus is left alone.
    ''' </summary>
    Public Property Remote_Cmd() As Integer
        Get
            Return CShort(cntr)
        End Get
        Set(ByVal Value As Integer)
            Dim Ans As Boolean

            If Value <> -999 Then
                cntr = Value
                Ans = SetProgress(Value)

                If Ans Then
                    lclIsProcessing = True
                    If txt_UserID.Text.Trim.Length = 0 Then txt_UserID.Focus() Else Pswd.Focus()
                End If
            End If
        End Set
    End Property

    Public Property ServerList() As String
        Get
            Return lclServers
        End Get
        Set(ByVal value As String)
            lclServers = value
        End Set
    End Property

    ''' <summary>
    ''' Saves the geometry captured by the move and resize handlers, not values read at close time.
    ''' </summary>
    Private Sub Acc_Lvl_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SetWindowValues("Acc_Lvl", lastHt, lastWid, lastTop, lastLeft)
    End Sub

    Private Sub Acc_Lvl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        lclIsProcessing = True
        Me.Topmost = True

        DisplayInfo.Text = ""

        If Me.IsActive() = False Then Me.Activate()
        ' After a failed attempt the user ID gets focus even when it already holds text.
        If txt_UserID.Text.Trim.Length = 0 OrElse cntr > 0 Then txt_UserID.Focus() Else Pswd.Focus()

    End Sub

    Private Sub Acc_Lvl_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Dim dbslect As dbselect
        Dim dbtext As String

        ' The test uses equality on Modifiers, so only Ctrl alone with D qualifies; Ctrl+Shift+D
        ' is ignored.
        If e.KeyboardDevice.Modifiers = ModifierKeys.Control AndAlso
                e.Key = Key.D Then
            e.Handled = True
            ' When neither a server list nor a data source is known, Ctrl+D does nothing beyond
            ' being marked handled.
            If lclServers.Trim.Length > 0 OrElse lclDataSource.Trim.Length > 0 Then
                If lclDataSource.Trim.Length > 0 Then
                    If lclServers.Trim.Length > 0 Then
                        ' The current server is added to the front of the list when it is not
                        ' already an entry in it. For example, "SRV1" with "SRV2|" becomes
                        ' "SRV1|SRV2|". The change stays in ServerList.
                        If ("|" & lclServers.ToUpper & "|").Contains("|" & lclDataSource.ToUpper & "|") = False Then lclServers = lclDataSource & "|" & lclServers
                    Else
                        lclServers = lclDataSource & "|"
                    End If
                End If
                ' ShowDialog blocks until dbselect closes. dbselect writes its choices back
                ' through CallingForm, so the title below shows them, for example "Database Login
                ' [SRV1:NDB]".
                dbslect = New dbselect() With {.CallingForm = Me}
                dbslect.ShowDialog()
                dbslect.Dispose()
                If lclDataSource.Length > 0 Then
                    dbtext = lclDataSource
                    If lclInitialCatalog.Length > 0 Then dbtext &= ":" & lclInitialCatalog
                    Me.Title = "Database Login [" & dbtext & "]"
                End If
            End If
        End If
    End Sub

    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Mod 10000 keeps the stored value within ±9999 before it is converted to Integer, for
        ' example a Top of 10250.4 is stored as 250.
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub

    Private Sub cmd_Cancel_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Cancel.Click
        ' An empty PassData tells the caller that no credentials were given.
        lclCanceled = True
        lclIsProcessing = False
        PassData = ""
        Me.Close()
    End Sub

    Private Sub cmd_OK_Click(sender As Object, e As RoutedEventArgs) Handles cmd_OK.Click
        ' Checks the user ID first, then the password, and focuses the first empty field so the
        ' window stays open for correction.
        If txt_UserID.Text.Trim.Length = 0 Then
            MessageBox.Show("Please enter your User ID.", "User ID Required",
                                    MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK)
            txt_UserID.Focus()
            Exit Sub
        ElseIf Pswd.Password.Trim.Length = 0 Then
            MessageBox.Show("Please enter your Password.", "Password Required",
                                    MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK)
            Pswd.Focus()
            Exit Sub
        Else
            lclIsProcessing = False
            ' Fields are joined with tab characters in the order user, password, server, database,
            ' for example "user<TAB>pw<TAB>SRV1<TAB>NDB"; an unset server or database leaves an
            ' empty field.
            PassData = txt_UserID.Text.Trim & Convert.ToChar(9) & Pswd.Password.Trim & Convert.ToChar(9) &
                                DataSource.Trim & Convert.ToChar(9) & InitialCatalog.Trim()
            Me.Close()
        End If
    End Sub

    Private Sub cmd_OK_GotFocus(sender As Object, e As RoutedEventArgs) Handles cmd_OK.GotFocus
        ' Moving focus to OK with a password entered submits at once, but only when there is no
        ' server list to pick from.
        If Pswd.Password.Trim.Length <> 0 AndAlso lclServers.Length <= 0 Then cmd_OK_Click(sender, New System.Windows.RoutedEventArgs)
    End Sub


    Private Sub Pswd_GotFocus(sender As Object, e As RoutedEventArgs) Handles Pswd.GotFocus
        DisplayInfo.Text = "Enter your password in the input area."
        Pswd.SelectAll()
    End Sub

    Private Sub Pswd_PasswordChanged(sender As Object, e As RoutedEventArgs) Handles Pswd.PasswordChanged
        ' An empty password box shows a hint image as its background; once text is typed, the user
        ' ID box colours are copied over it.
        If Pswd.Password = "" Then
            Try
                Dim backgroundBrush As ImageBrush = New System.Windows.Media.ImageBrush
                backgroundBrush.ImageSource = New BitmapImage(New Uri("pack://application:,,,/NAV4_DBAcc;component/Images/EnterPassword.png"))
                backgroundBrush.AlignmentX = AlignmentX.Left
                backgroundBrush.Stretch = Stretch.None

                Pswd.Background = backgroundBrush

            Catch ex As Exception
                ' If the image cannot be loaded, the error is logged and the plain colours are
                ' used instead of the hint.
                Put2LogFile("NAV4_DBAcc.Acc_Lvl.Pswd_PasswordChanged: Error - " & ex.Message)
                Pswd.Background = txt_UserID.Background
                Pswd.Foreground = txt_UserID.Foreground
            End Try
        Else
            Pswd.Background = txt_UserID.Background
            Pswd.Foreground = txt_UserID.Foreground
        End If

    End Sub

    Private Sub Pswd_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles Pswd.PreviewTextInput
        ' Length is checked first because Asc raises an error on an empty string; code 13 is the
        ' carriage return sent by Enter.
        If e.Text.Length <> 0 AndAlso Asc(e.Text) = 13 AndAlso Pswd.Password.Trim.Length <> 0 AndAlso lclServers.Length <= 0 Then
            cmd_OK_Click(sender, New System.Windows.RoutedEventArgs)
            e.Handled = True
        End If
    End Sub

    Private Sub txt_UserID_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_UserID.GotFocus
        DisplayInfo.Text = "Enter your SQL login ID in the input area."
        SelText(txt_UserID)
    End Sub

    Private Sub txt_UserID_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_UserID.PreviewTextInput
        ChkKeyPress(e, txt_UserID, NA_DataTypes.NA_Text, "")
    End Sub


    ''' <summary>
    ''' Values 1 to 3 update the status text, colour and progress bar and clear the password, then
    ''' return True. 0 changes nothing and returns True. Any other value cancels the window and
    ''' returns False.
    ''' </summary>
    Private Function SetProgress(ByVal lclcntr As Integer) As Boolean
        Dim retVal As Boolean = True

        Select Case lclcntr
            Case 1
                StatusText.Content = "First attempt not successful!"
                StatusText.Foreground = Brushes.Green
                ProgBar.Value = 1
                Pswd.Password = ""
            Case 2
                StatusText.Content = "Second attempt not successful!"
                StatusText.Foreground = Brushes.OrangeRed
                ProgBar.Value = 2
                Pswd.Password = ""
            Case 3
                StatusText.Content = "One more attempt allowed!"
                StatusText.Foreground = Brushes.Red
                ProgBar.Value = 3
                Pswd.Password = ""
            Case Is = 0
            Case Else
                cmd_Cancel_Click(cmd_Cancel, New System.Windows.RoutedEventArgs)
                retVal = False
        End Select
        Return retVal
    End Function


#Region "IDisposable Support"
    ''' <summary>
    ''' The dispose methods only set this flag; the class holds nothing else to release.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls


    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
