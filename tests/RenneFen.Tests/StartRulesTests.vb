Imports Xunit

''' <summary>
''' The rules the program's start rests on (ProjStuf): the .ini file it reads, the version it shows,
''' when the scheduled database back-up is due.
''' </summary>
Public Class StartRulesTests

    ''' <summary>
    ''' The ini path is the quoted value after /f; with no /f, even when another switch such as /LOG
    ''' is present, it falls back to NursesAide.ini under uiAppPath_data, a shared field that has to
    ''' be set before the call.
    ''' </summary>
    <Fact>
    Public Sub IniFile_IsTheOneNamedAfterF_ElseNursesAideIniInTheDataFolder()
        ProjStuf.uiAppPath_data = "C:\Data\"
        Assert.Equal("C:\Data\NursesAide.ini", ProjStuf.IniFileFromCommandLine(""))
        Assert.Equal("C:\Data\NursesAide.ini", ProjStuf.IniFileFromCommandLine("/LOG"))
        Assert.Equal("D:\NA\Other.ini", ProjStuf.IniFileFromCommandLine("/f ""D:\NA\Other.ini"" /LOG"))
    End Sub

    <Fact>
    Public Sub VersionNo_IsShownWithTwoDigitParts()
        ' Every part after the first is padded to two digits, so 5.12.3 and 5.12.03 both show as
        ' 5.12.03, and 1.0.0 shows as 1.00.00.
        Assert.Equal("5.12.03", ProjStuf.ShowVersionNo("5.12.3"))
        Assert.Equal("5.12.03", ProjStuf.ShowVersionNo("5.12.03"))
        Assert.Equal("1.00.00", ProjStuf.ShowVersionNo("1.0.0"))
    End Sub

    <Fact>
    Public Sub SpinalObservations_InTheOlderForm_BecomePairsThenSingles()
        ' Nine flags in the older form come out as fifteen, and an empty input still yields the
        ' full fifteen, all N.
        Assert.Equal("YNNNNNNNNNYNNNY", ProjStuf.Map_Spinal_Obs("YNNNNYNNY"))
        Assert.Equal(New String("N"c, 15), ProjStuf.Map_Spinal_Obs(""))
    End Sub

    <Fact>
    Public Sub AveragePeakFlow_IsLookedUpByHeight_ZeroOutsideTheTable()
        ' Heights 43 through 67 are in the table, and the neighbours just outside it, 42 and 68,
        ' give 0 rather than an error.
        Assert.Equal(147, ProjStuf.Get_Avg_Peak(43))
        Assert.Equal(240, ProjStuf.Get_Avg_Peak(50))
        Assert.Equal(467, ProjStuf.Get_Avg_Peak(67))
        Assert.Equal(0, ProjStuf.Get_Avg_Peak(42))
        Assert.Equal(0, ProjStuf.Get_Avg_Peak(68))
    End Sub

    ''' <summary>
    ''' Daily is due once the last back-up is on an earlier day. Weekly with offset 0 is due after a
    ''' four-day gap but not after a three-day one, while offset 5 shifts the period so the same
    ''' four-day gap is not due. Monthly with offset 20 starts its period 20 days into the month, so
    ''' a last back-up on the 31st of the previous month is inside the period and not due, while one
    ''' on the 20th is before it and due.
    ''' </summary>
    <Theory>
    <InlineData("None", 0, "2024-01-01", "2024-06-12", False)>
    <InlineData("Daily", 0, "2024-06-11", "2024-06-12", True)>
    <InlineData("Daily", 0, "2024-06-12", "2024-06-12", False)>
    <InlineData("Weekly", 0, "2024-06-08", "2024-06-12", True)>
    <InlineData("Weekly", 0, "2024-06-09", "2024-06-12", False)>
    <InlineData("Weekly", 5, "2024-06-08", "2024-06-12", False)>
    <InlineData("Monthly", 0, "2024-05-31", "2024-06-12", True)>
    <InlineData("Monthly", 20, "2024-05-31", "2024-06-12", False)>
    <InlineData("Monthly", 20, "2024-05-20", "2024-06-12", True)>
    Public Sub Backup_IsDueOncePerPeriod_FromOffsetDaysIntoIt(freq As String, offset As Integer, last As String, today As String, due As Boolean)
        ' Dates arrive as strings because inline data cannot hold Date values.
        Assert.Equal(due, ProjStuf.BackupIsDue(freq, offset, Date.Parse(last), Date.Parse(today)))
    End Sub

End Class
