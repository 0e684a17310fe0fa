' A WPF window that shows the newest error held by an Error_Handler and lets the user copy the
' report to the clipboard or send it by e-mail. Callers assign Remote_Cmd, which fills the summary
' and details text boxes and copies the newest entry's fields into the cur_* fields behind the
' read-only e_* properties. Placement and size are tracked by the LocationChanged and SizeChanged
' handlers and saved through SetWindowValues on closing, under the same "Error_Disp" key the
' constructor passes to SetWindow. The e-mail button builds a report body, picks mail server
' settings from DB_Access lists or fixed defaults, and closes the window once sending succeeds.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Net.NetworkInformation
Imports System.Windows
Imports System.Windows.Input

Public Class Error_Disp
    ''' <summary>
    ''' Last known placement and size, each reduced by Mod 10000 in the handlers below, then saved
    ''' when the window closes.
    ''' </summary>
    Dim lastTop As Integer = 0
    Dim lastLeft As Integer = 0
    Dim lastHt As Integer = 0
    Dim lastWid As Integer = 0

    ''' <summary>
    ''' Handler assigned through Remote_Cmd and released on close; the cur_* fields keep copies of
    ''' its newest entry so the e_* properties still answer afterwards.
    ''' </summary>
    Dim lcl_err As Error_Handler = Nothing
    Dim cur_num As Integer = 0
    Dim cur_msg As String = ""
    Dim cur_rem As String = ""
    Dim cur_desc As String = ""
    Dim cur_path As String = ""
    Dim cur_trace As String = ""
    Dim cur_log_name As String = ""
    Dim cur_app As String = ""

    Public Sub New()
        InitializeComponent()
        SetWindow("Error_Disp", Me)
    End Sub

    Private Sub Error_Disp_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' A Static variable keeps its value between calls, so a second Closing raised while this
        ' one runs returns at once instead of saving twice.
        Static busy As Boolean
        If busy Then Return
        Try
            busy = True
            SetWindowValues("Error_Disp", lastHt, lastWid, lastTop, lastLeft)
            lcl_err = Nothing
        Catch ex As Exception
            Put2LogFile("Error_Disp.Error_Disp_Closing: Error - " & ex.Message)
        Finally
            busy = False
        End Try
    End Sub

    Private Sub Error_Disp_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Checked once at load: with no network the e-mail button is hidden, but clipboard copy
        ' stays available.
        If NetworkInterface.GetIsNetworkAvailable = False Then
            cmd_Email.Visibility = Visibility.Collapsed
        End If
    End Sub

    '''  A kludge, but a 'handy' way to keep track of last known window placement (when .Left is negative - i.e. not valid!)
    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged
        ' Mod keeps the sign, so a minimised window at Top -32000 is stored as -2000, and the
        ' result is converted to Integer on assignment.
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub

    Public Property Remote_Cmd() As Error_Handler
        Get
            Return lcl_err
        End Get
        Set(value As Error_Handler)
            ' Setting the handler retitles the window from its App value, then shows either blank
            ' fields or the handler's last entry.
            Dim msg As String = ""
            lcl_err = value
            Dim cnt As Integer
            With value
                cur_log_name = .log_name
                cur_app = .App
                Me.Title = cur_app & " Problem Report"
                cnt = .ErrorCount
            End With
            ' With no errors every display and cached field is cleared, so values from an earlier
            ' assignment do not linger.
            If cnt = 0 Then
                txt_Msg.Text = ""
                txt_Details.Text = ""
                cur_num = 0
                cur_msg = ""
                cur_rem = ""
                cur_desc = ""
                cur_path = ""
                cur_trace = ""
            Else
                ' Only the newest entry (index cnt - 1, so index 2 when three are held) drives the
                ' summary and cached fields; ListAll adds the whole list to the details.
                With value(cnt - 1)
                    ' The summary falls back to Description when Message is empty, and any Remedy
                    ' is appended on its own line.
                    If .Message.Length = 0 Then
                        txt_Msg.Text = .Description
                    Else
                        txt_Msg.Text = .Message
                    End If

                    If .Remedy.Length <> 0 Then
                        txt_Msg.Text += CRLF & .Remedy
                    End If
                    msg = "Error: " & .errNumber.ToString & CRLF
                    msg += "Meaning: " & .Description & CRLF
                    msg += CRLF & "Path: " & value.CompletePath
                    msg += CRLF & CRLF & value.ListAll(True)
                    txt_Details.Text = msg

                    cur_num = .errNumber
                    cur_msg = .Message
                    cur_rem = .Remedy
                    cur_desc = .Description
                    cur_path = .Location
                    cur_trace = .errTrace
                End With
            End If
            ' Three beeps alert the user, and Do_Events lets pending UI work run so the new text
            ' appears.
            Beep()
            Beep()
            Beep()
            SafeNativeMethods.Do_Events()
        End Set
    End Property

    Public ReadOnly Property e_app() As String
        Get
            Return cur_app
        End Get
    End Property

    Public ReadOnly Property e_desc() As String
        Get
            Return cur_desc
        End Get
    End Property

    Public ReadOnly Property e_log_name() As String
        Get
            Return cur_log_name
        End Get
    End Property

    Public ReadOnly Property e_msg() As String
        Get
            Return cur_msg
        End Get
    End Property

    Public ReadOnly Property e_num() As Integer
        Get
            Return cur_num
        End Get
    End Property

    Public ReadOnly Property e_path() As String
        Get
            Return cur_path
        End Get
    End Property

    Public ReadOnly Property e_rem() As String
        Get
            Return cur_rem
        End Get
    End Property

    Public ReadOnly Property e_trace() As String
        Get
            Return cur_trace
        End Get
    End Property

    Private Sub cmd_Email_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Email.Click
        Dim body As String
        Dim scInfo As Collection(Of String)
        ' msg is passed to Send and then included in the text shown when sending fails.
        Dim msg As String = ""

        Try
            Me.Cursor = Cursors.Wait
            Try
                ' If the lookup throws, six placeholder entries are built so indexes 0 to 5 used
                ' below always exist.
                scInfo = Get_SchoolInfo()
            Catch ex As Exception
                scInfo = New Collection(Of String)
                scInfo.Add("[unknown]")
                scInfo.Add("")
                scInfo.Add("[unknown]")
                scInfo.Add("[unknown]")
                scInfo.Add("")
                scInfo.Add("")
            End Try

            body = "Computer/user: " & Environment.UserName
            body &= CRLF & "SQL user ID: " & scInfo(0)
            body &= CRLF & "List of active schools: " & scInfo(1)
            body &= CRLF & "User's name: " & scInfo(2)
            body &= CRLF & "Email address: " & scInfo(3)
            body &= CRLF & "School name: " & scInfo(4)
            body &= CRLF & "City, State: " & scInfo(5)
            body &= CRLF & "Date & Time: " & Date.Now.ToString("MM/dd/yy HH:mm:ss")

            If NA_Globals IsNot Nothing Then
                body &= CRLF & CRLF & "Version: " & NA_Globals.VersionNo_exe
            Else
                body &= CRLF & CRLF & "Version: ???"
            End If

            body &= CRLF & CRLF & "Description: " & txt_Msg.Text
            body &= CRLF & CRLF & "Details: " & txt_Details.Text

            Dim eml_Out As New EmailOut(True)
            With eml_Out
                ' With no user e-mail address, SentFrom stays empty and the user is not added to
                ' CC.
                If scInfo(3).Length = 0 Then
                    .SentFrom = ""
                Else
                    .SentFrom = scInfo(3)
                End If

                .SendTo = New List(Of String)()
                .SendTo.Add("support@helpdesk.example")
                .CC = New List(Of String)()
                If scInfo(3).Length > 0 Then
                    .CC.Add(scInfo(3))
                End If

                .Subject = "NAV4 error, " & Date.Now.ToString("MM/dd/yy HH:mm:ss")
                .IsHTML = True
                .Body = body

                ' The server address comes from the "E-Mail" list only when NA_Globals exists;
                ' otherwise body is empty, so the Else branch below, which reads
                ' NA_Globals.DBType, runs only when NA_Globals is set.
                If NA_Globals IsNot Nothing Then
                    body = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_IP", "")
                Else
                    body = ""
                End If
                ' A blank server address selects the fixed built-in server on port 587; otherwise
                ' the login ID, password and port come from the same "E-Mail" list.
                If body.Trim.Length = 0 Then
                    .MailServer = "smtp.gmail.com"
                    .MailServer_ID = "mailer@helpdesk.example"
                    .MailServer_Password = "<SMTP_PASSWORD>"
                    .SMTP_Port = 587
                Else
                    .MailServer = body
                    .MailServer_ID = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_LoginID", "")
                    .MailServer_Password = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "Srvr_LoginPswd", "")
                    body = DB_Access.Get_from_Lists(NA_Globals.DBType, "E-Mail", "SMTP_Port", "25")
                    ' An empty or non-numeric port falls back to 25, so "abc" gives 25 while "587"
                    ' gives 587.
                    If String.IsNullOrEmpty(body) Then
                        body = "25"
                    ElseIf Not IsNumeric(body) Then
                        body = "25"
                    End If
                    .SMTP_Port = ParseInt(body)
                End If
            End With
            ' On success the window closes through the Exit handler; on failure the user sees
            ' whatever text msg holds.
            If eml_Out.Send(msg) Then
                cmd_Exit_Click(sender, e)
            Else
                msg = "Did not send out e-mail: " & CRLF & CRLF & msg
                ShowMsg(msg, "E-mail Message not Sent")
            End If
        Catch ex As Exception
            ' Exceptions are logged only when dbaTrace is set, but are always reported to the
            ' user; the Finally block restores the arrow cursor either way.
            If dbaTrace Then
                logit.LogMulti("Error_Disp.cmd_Email_Click: Error " & ex.Message)
            End If
            msg = "Did not send out e-mail: " & CRLF & CRLF & ex.Message
            ShowMsg(msg, "Error when Sending E-mail")
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    Private Sub cmd_Exit_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Exit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Copies version, summary and details as one text block; failures are only logged, and only
    ''' when dbaTrace is set.
    ''' </summary>
    Private Sub cmd_ToClip_Click(sender As Object, e As RoutedEventArgs) Handles cmd_ToClip.Click
        Try
            Dim body As String
            If NA_Globals IsNot Nothing Then
                body = "Version: " & NA_Globals.VersionNo_exe & CRLF & CRLF
            Else
                body = "Version: ???" & CRLF & CRLF
            End If
            body &= "Description: " & txt_Msg.Text & CRLF & CRLF
            body &= "Details: " & txt_Details.Text & CRLF & CRLF
            Clipboard.Clear()
            Clipboard.SetText(body)
        Catch ex As Exception
            If dbaTrace Then
                logit.LogMulti("Error_Disp.cmd_ToClip_Click: Error " & ex.Message)
            End If
        End Try
    End Sub

End Class
