Imports System.Net.Mail
''' <summary>
''' Hidden from COM, so only .NET callers can use this class.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class EmailOut
    Private lcl_Body As String
    ''' <summary>
    ''' Captured once, when the object is created, not when Send runs.
    ''' </summary>
    Private lcl_DfltDir As String = System.IO.Directory.GetCurrentDirectory()
    Private lcl_EnableSSL As Boolean
    Private lcl_IsHTML As Boolean
    Private lcl_MailServer As String
    Private lcl_MailServer_ID As String
    Private lcl_MailServer_Password As String
    Private lcl_Modally As Boolean
    Private lcl_SentFrom As String
    Private lcl_ShowUI As Boolean
    Private lcl_SMTP_Port As Integer
    Private lcl_Subject As String
    ''' <summary>
    ''' The message contents
    ''' </summary>
    Public Property Body() As String
        Get
            Return Me.lcl_Body
        End Get
        Set(ByVal value As String)
            Me.lcl_Body = value
        End Set
    End Property
    ''' <summary>
    ''' The top directory for file attachments
    ''' </summary>
    Public Property DefaultDir() As String
        Get
            Return Me.lcl_DfltDir
        End Get
        Set(ByVal value As String)
            Me.lcl_DfltDir = value
        End Set
    End Property
    ''' <summary>
    ''' Whether to use SSL (typically required by GMAIL)
    ''' </summary>
    Public Property EnableSSL() As Boolean
        Get
            Return Me.lcl_EnableSSL
        End Get
        Set(ByVal value As Boolean)
            Me.lcl_EnableSSL = value
        End Set
    End Property
    ''' <summary>
    ''' Whether to treat the message as HTML formatted
    ''' </summary>
    Public Property IsHTML() As Boolean
        Get
            Return Me.lcl_IsHTML
        End Get
        Set(ByVal value As Boolean)
            Me.lcl_IsHTML = value
        End Set
    End Property
    ''' <summary>
    ''' The name of the mail server (e.g. smtp.gmail.com)
    ''' </summary>
    Public Property MailServer() As String
        Get
            Return Me.lcl_MailServer
        End Get
        Set(ByVal value As String)
            Me.lcl_MailServer = value
        End Set
    End Property
    ''' <summary>
    ''' The e-mail account corresponding to the sender
    ''' </summary>
    Public Property MailServer_ID() As String
        Get
            Return Me.lcl_MailServer_ID
        End Get
        Set(ByVal value As String)
            Me.lcl_MailServer_ID = value
        End Set
    End Property
    ''' <summary>
    ''' The password assigned to the sender account on the mail server
    ''' </summary>
    Public Property MailServer_Password() As String
        Get
            Return Me.lcl_MailServer_Password
        End Get
        Set(ByVal value As String)
            Me.lcl_MailServer_Password = value
        End Set
    End Property
    ''' <summary>
    ''' Whether the optional e-mail dialog is modal
    ''' </summary>
    Public Property Modally() As Boolean
        Get
            Return Me.lcl_Modally
        End Get
        Set(ByVal value As Boolean)
            Me.lcl_Modally = value
        End Set
    End Property
    ''' <summary>
    ''' the e-mail address that the message is from
    ''' </summary>
    Public Property SentFrom() As String
        Get
            Return Me.lcl_SentFrom
        End Get
        Set(ByVal value As String)
            Me.lcl_SentFrom = value
        End Set
    End Property
    ''' <summary>
    ''' Show the optional e-mail dialog
    ''' </summary>
    Public Property ShowUI() As Boolean
        Get
            Return Me.lcl_ShowUI
        End Get
        Set(ByVal value As Boolean)
            Me.lcl_ShowUI = value
        End Set
    End Property
    ''' <summary>
    ''' the network port on the server computer; usually 587 (though Google uses 465)
    ''' </summary>
    Public Property SMTP_Port() As Integer
        Get
            Return Me.lcl_SMTP_Port
        End Get
        Set(ByVal value As Integer)
            Me.lcl_SMTP_Port = value
        End Set
    End Property
    ''' <summary>
    ''' The subject line to use in the message
    ''' </summary>
    Public Property Subject() As String
        Get
            Return Me.lcl_Subject
        End Get
        Set(ByVal value As String)
            Me.lcl_Subject = value
        End Set
    End Property
    ''' <summary>
    ''' List of recipients of the e-mail message
    ''' </summary>
    Public SendTo As List(Of String)
    ''' <summary>
    ''' list of recipients of a copy of the message
    ''' </summary>
    Public CC As List(Of String)
    ''' <summary>
    ''' list of files to be attached to the message
    ''' </summary>
    Public Attachments As List(Of String)
    ''' <summary>
    ''' Creates the e-mail object
    ''' </summary>
    Sub New()
        Me.New(False)
    End Sub
    ''' <summary>
    ''' Creates the e-mail object with optional support for inputting recipients, subject line, etc.
    ''' </summary>
    Sub New(ByVal showIt As Boolean)
        ' Defaults are a modal dialog, SSL on, plain text, and port 587 on smtp.gmail.com with the
        ' account and password set below.
        Me.lcl_ShowUI = showIt
        Me.lcl_SentFrom = ""
        Me.lcl_Subject = ""
        Me.lcl_Body = ""
        Me.lcl_Modally = True
        Me.EnableSSL = True
        Me.IsHTML = False
        Me.lcl_SMTP_Port = 587
        Me.lcl_MailServer = "smtp.gmail.com"
        Me.lcl_MailServer_ID = "office.mailer@mail.example"
        Me.lcl_MailServer_Password = "YOUR_SMTP_PASSWORD"
        SendTo = New List(Of String)
        CC = New List(Of String)
        Attachments = New List(Of String)
    End Sub
    ''' <summary>
    ''' Sends the e-mail message
    ''' </summary>
    ''' <returns>True if successful; False if not</returns>
    Public Function Send(ByRef outMsg As String) As Boolean
        ' Returns True only when EmailSender.Send reports success. Every other outcome, including
        ' caught exceptions and user cancellation, returns False with the reason in outMsg.
        Dim isOk As Boolean = False
        Dim oMsg As MailMessage = Nothing
        Try
            outMsg = ""
            If Me.ShowUI = True Then
                Dim oDlg As New EmailUI
                oDlg.SentFrom = Me.SentFrom
                oDlg.Subject = Me.Subject
                oDlg.ReturnHTML = Me.lcl_IsHTML
                oDlg.Body = Me.Body
                oDlg.DefaultDir = Me.DefaultDir
                oDlg.SendTo = Me.SendTo
                oDlg.CC = Me.CC
                oDlg.Attachments = Me.Attachments

                ' In non-modal mode the dialog is only shown, and sending continues at once with
                ' the values held before it opened. Nothing entered in the dialog is read back.
                If Me.lcl_Modally = True Then
                    ' ShowDialog returns a nullable Boolean. Only an explicit True counts as
                    ' confirmation, so False or no value both take the cancel path.
                    Dim IsTrue As Boolean? = oDlg.ShowDialog()
                    Dim tmp As Boolean = False
                    If IsTrue.HasValue = True Then tmp = IsTrue.Value
                    If tmp = True Then
                        Me.SentFrom = oDlg.SentFrom
                        Me.Subject = oDlg.Subject
                        Me.Body = oDlg.Body
                        Me.SendTo = oDlg.SendTo
                        Me.CC = oDlg.CC
                        Me.Attachments = oDlg.Attachments
                        oDlg.Close()
                    Else
                        oDlg.Close()
                        outMsg = "E-mail cancelled by user."
                        Return False
                    End If
                Else
                    'if we make the call to launch the dialog non-modally, we do not process any info back
                    oDlg.Show()
                End If
                oDlg = Nothing
            End If
            ' A Nothing sender or subject makes Trim throw. That exception is caught below and
            ' reported as a send error rather than as a missing field.
            If Me.lcl_SentFrom.Trim.Length = 0 Then
                outMsg = "No sender specified."
                Return False
            End If
            If Me.lcl_Subject.Trim.Length = 0 Then
                outMsg = "No subject line provided."
                Return False
            End If
            ' Only the To list must be non-empty; CC and attachments may be empty.
            If Me.SendTo.Count = 0 Then
                outMsg = "No e-mail recipient specified."
                Return False
            End If
            oMsg = New MailMessage()
            ' A malformed address makes MailAddress throw, which ends the send with a "Send
            ' Error:" message and no mail sent.
            oMsg.From = New MailAddress(Me.SentFrom)
            For Each strTo As String In Me.SendTo
                oMsg.To.Add(New MailAddress(strTo))
            Next
            For Each strCC As String In Me.CC
                oMsg.CC.Add(New MailAddress(strCC))
            Next
            oMsg.Subject = Me.Subject
            oMsg.IsBodyHtml = Me.IsHTML
            oMsg.Body = Me.Body

            If Me.Attachments.Count > 0 Then
                For Each strA As String In Me.Attachments
                    ' Each path is opened as a file here. A relative path resolves against the
                    ' process's current directory, since DefaultDir is only handed to the dialog.
                    oMsg.Attachments.Add(New System.Net.Mail.Attachment(strA))
                Next
            End If
            ' Port and SSL are assigned on EmailSender itself rather than on the message,
            ' immediately before the call that sends it.
            EmailSender.SmtpPort = Me.SMTP_Port
            EmailSender.Enable_SSL = Me.EnableSSL
            Dim mailServerInfo As String = ""
            If Me.MailServer.Trim.Length > 0 OrElse Me.MailServer_ID.Trim.Length > 0 Then
                ' Server, account and password are joined with tab characters in that order, e.g.
                ' host, tab, account, tab, password. If both server and account are blank, an
                ' empty string is passed instead, even when a password is set.
                mailServerInfo = Me.MailServer.Trim & Convert.ToChar(9)
                mailServerInfo &= Me.MailServer_ID.Trim & Convert.ToChar(9)
                mailServerInfo &= Me.MailServer_Password
            End If
            isOk = EmailSender.Send(oMsg, mailServerInfo, outMsg)
        Catch ex As Exception
            ' Logging happens only when tracing is on, but the error text is always returned
            ' through outMsg.
            If StartDB.dbaTrace = True Then StartDB.logit.LogMulti("EmailOut.Send: Error " & ex.Message)
            outMsg = "Send Error: " & ex.Message
        Finally
            If oMsg IsNot Nothing Then oMsg.Dispose()
        End Try
        Return isOk
    End Function

End Class
