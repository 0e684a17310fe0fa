Imports NAV4_Start
Imports Xunit

''' <summary>
''' The update download as StartUp.Doit drives it: clsFTP against an FTP server on this machine,
''' and clsFTP_Directory over the LIST reply.
''' </summary>
Public Class FtpTests

    ''' <summary>
    ''' The pass argument lets a test supply a wrong password while keeping every other setting the
    ''' same.
    ''' </summary>
    Private Shared Function Client(srv As FtpTestServer, pass As String) As clsFTP
        ' As FTP2Local sets it up from [CodeUpdates]: SourceCodePath FTP:127.0.0.1:port, HostCodeDirectory /NewestCodeV4/
        Return New clsFTP With {.Hostname = "127.0.0.1:" & srv.Port, .Username = FtpTestServer.UserName, .Password = pass,
                                .KeepAlive = False, .UseBinary = True, .UsePassive = True, .CurrentDirectory = "/NewestCodeV4/"}
    End Function

    <Fact>
    Public Sub Lists_the_code_folder_and_fetches_FileList_and_files()
        Using srv As New FtpTestServer
            Dim exe(4999) As Byte
            Dim rnd As New Random(7)
            rnd.NextBytes(exe)
            ' The stamp is three hours back so the listed time cannot simply come from the moment
            ' the file was written.
            Dim stamp As Date = Date.Now.AddHours(-3)
            srv.AddFile("NewestCodeV4/RenneFen.exe", exe, stamp)
            srv.AddFile("NewestCodeV4/FileList.txt", Text.Encoding.ASCII.GetBytes("; list" & vbCrLf & ">RenneFen.exe" & vbCrLf), stamp)
            srv.AddFile("NewestCodeV4/Old Code/x.txt", {1}, stamp)
            ' The staging path ends in a separator so file names can be appended with &.
            Dim staging = IO.Directory.CreateTempSubdirectory("staging").FullName & IO.Path.DirectorySeparatorChar
            Dim trans = Client(srv, FtpTestServer.Password)

            Dim data_dir As clsFTP_Directory = trans.ListDirectoryDetail()

            Dim ndx = data_dir.GetIndex("filelist.TXT")
            Assert.True(ndx > -1)
            Assert.True(data_dir(ndx).FileType = FTP_FileType.File)
            Assert.False(data_dir(data_dir.GetIndex("Old Code")).FileType = FTP_FileType.File)

            trans.UseBinary = False
            trans.Download("/NewestCodeV4/FileList.txt", staging & "FileList.txt", True)
            Assert.Equal({"; list", ">RenneFen.exe"}, IO.File.ReadAllLines(staging & "FileList.txt"))

            ndx = data_dir.GetIndex("RenneFen.exe")
            trans.UseBinary = True
            trans.Download("/NewestCodeV4/RenneFen.exe", staging & "RenneFen.exe", True)
            Assert.Equal(exe, IO.File.ReadAllBytes(staging & "RenneFen.exe"))
            ' The size parsed from the LIST line must equal the downloaded length, 5000 here.
            Assert.Equal(data_dir(ndx).Size, New IO.FileInfo(staging & "RenneFen.exe").Length)
            ' LIST gives minutes, hence Doit's two-minute slack
            Assert.InRange(stamp - data_dir(ndx).FileDateTime, TimeSpan.Zero, TimeSpan.FromMinutes(1))
            IO.Directory.Delete(staging, True)
        End Using
    End Sub

    <Fact>
    Public Sub A_refused_login_throws_for_Doit_to_report()
        Using srv As New FtpTestServer
            srv.AddFile("NewestCodeV4/RenneFen.exe", {1, 2, 3}, Date.Now)
            ' The wrong password fails in OneUser as InvalidLogin. Listing the folder then throws
            ' a WebException instead of returning an empty directory.
            Assert.Throws(Of Net.WebException)(Function() Client(srv, "wrong").ListDirectoryDetail())
        End Using
    End Sub

    <Fact>
    Public Sub Parses_IIS_and_Unix_listing_lines()
        ' The first two lines use the DOS/IIS layout and the last uses the Unix layout, so one
        ' parser must read both.
        Dim listing = "12-15-21  10:30AM       <DIR>          Old Code" & vbCrLf &
                      "03-04-19  02:05PM              5000 RenneFen.exe" & vbCrLf &
                      "-rw-r--r--   1 owner    group         123 Mar  4  2019 name with spaces.TXT" & vbCrLf
        Dim data_dir As New clsFTP_Directory(listing, "/NewestCodeV4/")

        Assert.Equal(3, data_dir.Count)
        Assert.True(data_dir(0).FileType = FTP_FileType.Directory)
        Assert.Equal("Old Code", data_dir(0).Filename)
        Assert.Equal(5000L, data_dir(1).Size)
        ' The AM/PM time "02:05PM" becomes 14:05 on 4 March 2019.
        Assert.Equal(New Date(2019, 3, 4, 14, 5, 0), data_dir(1).FileDateTime)
        ' The Unix name keeps its spaces and is found at index 2 despite the different case.
        Assert.Equal(2, data_dir.GetIndex("NAME WITH SPACES.txt"))
        ' A Unix line that shows a year instead of a time is read as midnight of that day.
        Assert.Equal(New Date(2019, 3, 4), data_dir(2).FileDateTime)
        ' Only the third entry ends in "txt", and it is written "TXT", so the extension match also
        ' ignores case.
        Assert.Equal(1, data_dir.GetFiles("txt").Count)
    End Sub

End Class
