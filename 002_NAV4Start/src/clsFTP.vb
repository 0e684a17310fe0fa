Option Compare Text

Imports System.Net

''' <summary>
''' FTP client for the update download, on .NET's FtpWebRequest. Hostname may carry a port
''' ("host:2121"); paths start with "/". Failures throw (WebException), and the caller reports them.
''' </summary>
Public Class clsFTP

    Public Property Hostname As String = ""
    Public Property Username As String = ""
    Public Property Password As String = ""
    Public Property CurrentDirectory As String = "/"
    Public Property KeepAlive As Boolean = False
    Public Property UseBinary As Boolean = True
    Public Property UsePassive As Boolean = True

    ''' <summary>
    ''' LIST of CurrentDirectory, one entry a line.
    ''' </summary>
    Public Function ListDirectoryDetail() As clsFTP_Directory
        Using resp As WebResponse = GetRequest(CurrentDirectory, WebRequestMethods.Ftp.ListDirectoryDetails).GetResponse(),
              rdr As New IO.StreamReader(resp.GetResponseStream())
            Return New clsFTP_Directory(rdr.ReadToEnd(), CurrentDirectory)
        End Using
    End Function

    ''' <summary>
    ''' RETR remotePath into localFile, in binary or ASCII mode as UseBinary says.
    ''' </summary>
    Public Sub Download(ByVal remotePath As String, ByVal localFile As String, ByVal overwrite As Boolean)
        If Not overwrite AndAlso IO.File.Exists(localFile) Then
            Throw New IO.IOException("File '" & localFile & "' already exists.")
        End If
        Using resp As WebResponse = GetRequest(remotePath, WebRequestMethods.Ftp.DownloadFile).GetResponse(),
              src As IO.Stream = resp.GetResponseStream(),
              dest As IO.Stream = IO.File.Create(localFile)
            src.CopyTo(dest)
        End Using
    End Sub

    Private Function GetRequest(ByVal path As String, ByVal method As String) As FtpWebRequest
        Dim req As FtpWebRequest = CType(WebRequest.Create("ftp://" & Hostname & path), FtpWebRequest)
        req.Method = method
        req.Credentials = New NetworkCredential(Username, Password)
        req.KeepAlive = KeepAlive
        req.UseBinary = UseBinary
        req.UsePassive = UsePassive
        Return req
    End Function

End Class
