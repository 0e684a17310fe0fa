Imports NAV4_Start
Imports Xunit

''' <summary>
''' The install step of UpdFromNet (compare, backup, replace, roll back), in the order Get_Updates
''' runs it, from a staging folder into the program folder (NA_Dir). Paths end in this system's
''' separator; the code's own "BackUp\" names are used as the code builds them.
''' </summary>
Public Class InstallTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own staging and program
    ''' folders, and Dispose removes them.
    ''' </summary>
    Private ReadOnly staging As String = NewDir("staging")
    Private ReadOnly pgm As String = NewDir("pgm")
    Private ReadOnly oldTime As New Date(2024, 1, 2, 3, 4, 0)

    Private Shared Function NewDir(name As String) As String
        ' Both paths end in the separator because UpdFromNet joins file names straight onto NA_Dir
        ' and the staging path.
        Return IO.Directory.CreateTempSubdirectory(name).FullName & IO.Path.DirectorySeparatorChar
    End Function

    Private Shared Sub Put(path As String, text As String, time As Date)
        IO.File.WriteAllText(path, text)
        IO.File.SetLastWriteTime(path, time)
    End Sub

    ''' <summary>
    ''' RenneFen.exe and NAV4_DBAcc.dll are a day newer in staging with other content. Same.dll
    ''' matches in both text and time. Extra.dll exists only in staging. Update_NAV4.exe and
    ''' RenneFen.exe_OLD are newer but must not be installed.
    ''' </summary>
    Public Sub New()
        Put(pgm & "RenneFen.exe", "old exe", oldTime)
        Put(pgm & "Same.dll", "same", oldTime)
        Put(pgm & "NAV4_DBAcc.dll", "old dll", oldTime)
        Put(staging & "RenneFen.exe", "new exe!", oldTime.AddDays(1))
        Put(staging & "Same.dll", "same", oldTime)
        Put(staging & "NAV4_DBAcc.dll", "new dll", oldTime.AddDays(1))
        Put(staging & "Extra.dll", "brand new", oldTime)
        Put(staging & "Update_NAV4.exe", "skipped", oldTime.AddDays(1))
        Put(staging & "RenneFen.exe_OLD", "skipped", oldTime.AddDays(1))
        ' NA_Dir and naTrace are shared fields of UpdFromNet, so every test points them at its own
        ' program folder.
        UpdFromNet.naTrace = False
        UpdFromNet.NA_Dir = pgm
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(staging, True)
        IO.Directory.Delete(pgm, True)
    End Sub

    <Fact>
    Public Sub Newer_and_new_files_are_backed_up_and_replaced()
        ' file_list holds (installed path or "", name) pairs, so odd indexes are the names.
        ' Same.dll is left out as unchanged, and the two skipped files are left out too.
        Assert.True(UpdFromNet.Search_Files(staging, False))
        Assert.Equal({"Extra.dll", "NAV4_DBAcc.dll", "RenneFen.exe"},
                     UpdFromNet.file_list.Where(Function(f, i) i Mod 2 = 1).OrderBy(Function(f) f, StringComparer.Ordinal))

        ' Each file_list entry gets one space of rollback mark. Backup_Files and Replace_Files
        ' record their progress in this string, and RollBackFiles reads it.
        Dim rollback As String = " ".PadLeft(UpdFromNet.file_list.Count, " "c)
        Assert.True(UpdFromNet.Backup_Files(rollback))
        Assert.True(UpdFromNet.Replace_Files(staging, rollback))

        Assert.Equal("new exe!", IO.File.ReadAllText(pgm & "RenneFen.exe"))
        Assert.Equal("new dll", IO.File.ReadAllText(pgm & "NAV4_DBAcc.dll"))
        Assert.Equal("brand new", IO.File.ReadAllText(pgm & "Extra.dll"))
        ' The old exe ends up twice, in BackUp\RenneFen.exe and in RenneFen.exe_old. The old copy
        ' is kept beside the new file as well as in the backup folder.
        Assert.Equal("old exe", IO.File.ReadAllText(pgm & "BackUp\" & "RenneFen.exe"))
        Assert.Equal("old exe", IO.File.ReadAllText(pgm & "RenneFen.exe_old"))
        Assert.False(IO.File.Exists(pgm & "Update_NAV4.exe"))
    End Sub

    <Fact>
    Public Sub A_failed_backup_rolls_back_to_the_old_files()
        Assert.True(UpdFromNet.Search_Files(staging, False))
        ' The last installed file's old backup cannot be deleted: a folder stands in its place.
        Dim last As Integer = UpdFromNet.file_list.Count - 2
        ' Pairs with an empty path, such as Extra.dll which has no installed copy, are skipped.
        ' For example, with Count = 6 and Extra.dll last, last goes from 4 to 2.
        Do While UpdFromNet.file_list(last).Length = 0 ' pairs of (installed path or "", name)
            last -= 2
        Loop
        ' A folder with the backup file's name makes deleting that old backup fail, so
        ' Backup_Files fails partway through.
        IO.Directory.CreateDirectory(pgm & "BackUp\" & UpdFromNet.file_list(last + 1))

        Dim rollback As String = " ".PadLeft(UpdFromNet.file_list.Count, " "c)
        Assert.False(UpdFromNet.Backup_Files(rollback))
        ' The failure leaves at least one "1" mark, and RollBackFiles uses the marks to put the
        ' old files back.
        Assert.Contains("1", rollback)
        Assert.True(UpdFromNet.RollBackFiles(rollback))

        Assert.Equal("old exe", IO.File.ReadAllText(pgm & "RenneFen.exe"))
        Assert.Equal("old dll", IO.File.ReadAllText(pgm & "NAV4_DBAcc.dll"))
        ' After the rollback no "*_old" copies remain, and the never-installed Extra.dll is
        ' removed again.
        Assert.Empty(IO.Directory.GetFiles(pgm, "*_old"))
        Assert.False(IO.File.Exists(pgm & "Extra.dll"))
    End Sub

End Class
