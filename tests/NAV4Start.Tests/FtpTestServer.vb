Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Claims
Imports FubarDev.FtpServer
Imports FubarDev.FtpServer.AccountManagement
Imports FubarDev.FtpServer.FileSystem.DotNet
Imports Microsoft.Extensions.DependencyInjection

''' <summary>
''' Test helper, not part of the program: an FTP server (FubarDev.FtpServer) on 127.0.0.1 that
''' serves a new temporary folder to one user.
''' </summary>
Public NotInheritable Class FtpTestServer
    Implements IDisposable

    ''' <summary>
    ''' UserName and Password are the only pair OneUser accepts. FtpTests reaches the server with
    ''' them and swaps in a different password to get a refused login.
    ''' </summary>
    Public Const UserName As String = "nurse"
    Public Const Password As String = "aide"

    Public ReadOnly Root As String = IO.Directory.CreateTempSubdirectory("ftproot").FullName
    Public ReadOnly Port As Integer
    Private ReadOnly services As ServiceProvider
    Private ReadOnly host As IFtpServerHost

    Public Sub New()
        ' Port 0 asks the system for a free loopback port. The probe is stopped at once so the FTP
        ' server can bind that same number, which the constructor stores in Port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()

        Dim sc As New ServiceCollection()
        sc.Configure(Of DotNetFileSystemOptions)(Sub(o) o.RootPath = Root)
        sc.Configure(Of FtpServerOptions)(Sub(o)
                                              o.ServerAddress = "127.0.0.1"
                                              o.Port = Port
                                          End Sub)
        sc.AddFtpServer(Sub(b) b.UseDotNetFileSystem())
        ' With OneUser registered as the IMembershipProvider, every login the server receives is
        ' checked by its ValidateUserAsync.
        sc.AddSingleton(Of IMembershipProvider, OneUser)()
        services = sc.BuildServiceProvider()
        host = services.GetRequiredService(Of IFtpServerHost)()
        ' The start is awaited synchronously, so the server is listening before the constructor
        ' returns and a test can connect right away.
        host.StartAsync(Threading.CancellationToken.None).Wait()
    End Sub

    ''' <summary>Writes a file under the root with the given last-write time.</summary>
    Public Function AddFile(relPath As String, data As Byte(), time As Date) As String
        ' relPath may hold subfolders, such as "NewestCodeV4/Old Code/x.txt". CreateDirectory
        ' makes any that are missing and does nothing for those that exist.
        Dim full = IO.Path.Combine(Root, relPath)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(full))
        IO.File.WriteAllBytes(full, data)
        ' The time is set after the bytes are written, because writing the file changes its
        ' last-write time. This is the time the server's LIST reply reports.
        IO.File.SetLastWriteTime(full, time)
        Return full
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The host is stopped before the provider that built it is disposed. Only then is the
        ' served folder deleted.
        host.StopAsync(Threading.CancellationToken.None).Wait()
        services.Dispose()
        IO.Directory.Delete(Root, True)
    End Sub

    Private Class OneUser
        Implements IMembershipProvider

        ''' <summary>
        ''' A matching name and password give an authenticated principal with a Name claim. Anything
        ''' else gives InvalidLogin, which A_refused_login_throws_for_Doit_to_report expects to
        ''' surface as a WebException.
        ''' </summary>
        Public Function ValidateUserAsync(user As String, pass As String) As Task(Of MemberValidationResult) Implements IMembershipProvider.ValidateUserAsync
            If user = UserName AndAlso pass = Password Then
                Dim who As New ClaimsPrincipal(New ClaimsIdentity({New Claim(ClaimTypes.Name, user)}, "test"))
                Return Task.FromResult(New MemberValidationResult(MemberValidationStatus.AuthenticatedUser, who))
            End If
            Return Task.FromResult(New MemberValidationResult(MemberValidationStatus.InvalidLogin))
        End Function
    End Class

End Class
