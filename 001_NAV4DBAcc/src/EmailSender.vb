Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Sends EmailOut's messages through an SMTP server (System.Net.Mail). The port and SSL choice
''' are set before each Send.
''' </summary>
Friend Module EmailSender

    Friend SmtpPort As Integer = 25
    Friend Enable_SSL As Boolean = False

    ''' <summary>
    ''' Sends msg through the server in serverInfo ("host", tab, "account", tab, "password").
    ''' Returns True when sent; otherwise outMsg says why.
    ''' </summary>
    Friend Function Send(msg As MailMessage, serverInfo As String, ByRef outMsg As String) As Boolean
        Dim parts() As String = (serverInfo & Convert.ToChar(9) & Convert.ToChar(9)).Split(Convert.ToChar(9))
        If parts(0).Trim.Length = 0 Then
            outMsg = "No mail server is set up."
            Return False
        End If
        Try
            Using smtp As New SmtpClient(parts(0).Trim, SmtpPort)
                smtp.EnableSsl = Enable_SSL
                If parts(1).Trim.Length > 0 Then smtp.Credentials = New NetworkCredential(parts(1).Trim, parts(2))
                smtp.Send(msg)
            End Using
            outMsg = "Message sent."
            Return True
        Catch ex As Exception
            outMsg = "Send Error: " & ex.Message
            Return False
        End Try
    End Function

End Module
