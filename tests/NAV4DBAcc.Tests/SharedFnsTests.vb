Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

''' <summary>The SharedFns and SafeNativeMethods members the rules rest on.</summary>
Public Class SharedFnsTests

    <Fact>
    Public Sub Numbers_parse_with_fallbacks_and_round_to_a_step()
        Assert.Equal(12, SharedFns.ParseInt(" 12 "))
        ' ParseInt truncates 12.9 to 12; text or Nothing returns the fallback.
        Assert.Equal(12, SharedFns.ParseInt("12.9"))
        Assert.Equal(-1, SharedFns.ParseInt("abc", -1))
        Assert.Equal(5, SharedFns.ParseInt(Nothing, 5))
        Assert.Equal(48.5, SharedFns.ParseDbl("48.5"))
        ' "4 ft" is not a plain number, so the fallback -1 comes back.
        Assert.Equal(-1.0, SharedFns.ParseDbl("4 ft", -1))
        ' Rounds to the nearest multiple of the step: 48.37 / 0.25 = 193.48, which rounds to 193,
        ' and 193 × 0.25 = 48.25; 2.5 with step 1 goes up to 3, not to the even 2.
        Assert.Equal(48.25, SharedFns.RoundNum(48.37, 0.25))
        Assert.Equal(1.235, SharedFns.RoundNum(1.2345, 0.005))
        Assert.Equal(3.0, SharedFns.RoundNum(2.5, 1.0))
        Assert.Equal(0.5, SharedFns.DividedBy(1, 2))
        ' Dividing by zero gives 0 instead of infinity or an error.
        Assert.Equal(0.0, SharedFns.DividedBy(1, 0))
    End Sub

    <Fact>
    Public Sub Times_show_and_parse_as_HHMM()
        ' Times are HHMM integers, so 930 is 9:30; True gives 24-hour text.
        Assert.Equal("9:30 AM", SharedFns.FmtTime(930, False))
        Assert.Equal("14:05", SharedFns.FmtTime(1405, True))
        Assert.Equal("", SharedFns.FmtTime(0, False))
        ' 0 shows as empty, and so does 1260, whose 60 minutes are not a valid time.
        Assert.Equal("", SharedFns.FmtTime(1260, False))
        Assert.Equal(1405, SharedFns.FmtTime("2:05 pm"))
        Assert.Equal(930, SharedFns.FmtTime("930"))
        ' Midnight parses to 0, the same as no time, and 25:00 is rejected as 0.
        Assert.Equal(0, SharedFns.FmtTime("12:00 AM"))
        Assert.Equal(0, SharedFns.FmtTime("25:00"))
        ' Minutes carry into hours: 11:50 + 15 = 12:05, not 1165; going back before midnight stops
        ' at 0.
        Assert.Equal(1205S, SharedFns.Add_Time(1150, 15))
        Assert.Equal(0S, SharedFns.Add_Time(5, -10))
    End Sub

    <Fact>
    Public Sub School_year_starts_on_15_August_and_grades_count_from_it()
        ' The start is 8/15 of the date's year when the date is on or after it, otherwise 8/15 of
        ' the year before.
        Assert.Equal(#8/15/2024#, SharedFns.Get_RecentStartDate(#9/1/2024#))
        Assert.Equal(#8/15/2024#, SharedFns.Get_RecentStartDate(#8/15/2024#))
        Assert.Equal(#8/15/2023#, SharedFns.Get_RecentStartDate(#8/14/2024#))
        ' Grade = school-year start year − kindergarten year: 2024 − 2020 = 4 in September; on
        ' 6/1/2024 the year began in 2023, giving 3; a kindergarten year of 0 gives -9.
        Assert.Equal(4S, SharedFns.Calc_Grade(2020, #9/1/2024#))
        Assert.Equal(3S, SharedFns.Calc_Grade(2020, #6/1/2024#))
        Assert.Equal(-9S, SharedFns.Calc_Grade(0))
        Assert.Equal(5S, SharedFns.Calc_Grade(SharedFns.Get_Yr_Started_K(5)))
        ' Born 3/1/2015 starts kindergarten in 2020; born 10/1/2015 starts a year later.
        Assert.Equal(2020S, SharedFns.Calc_Yr_Started_K(#3/1/2015#))
        Assert.Equal(2021S, SharedFns.Calc_Yr_Started_K(#10/1/2015#))
        ' Age is in months and gains a month only on the day itself: 47 the day before the fourth
        ' birthday, 48 on it.
        Assert.Equal(47, SharedFns.Calc_Age(#3/15/2016#, #3/14/2020#))
        Assert.Equal(48, SharedFns.Calc_Age(#3/15/2016#, #3/15/2020#))
    End Sub

    <Fact>
    Public Sub Grades_convert_between_numbers_and_names()
        ' Grades above 12 show as Sr.+n, -3 as SP, and -9 as empty; parsing takes ordinals, a
        ' leading quote, K, and Pre-K (-1), and unknown text gives -9.
        Assert.Equal("K", SharedFns.Convert_Grade(0))
        Assert.Equal("3rd", SharedFns.Convert_Grade(3))
        Assert.Equal("12th", SharedFns.Convert_Grade(12))
        Assert.Equal("Sr.+2", SharedFns.Convert_Grade(14))
        Assert.Equal("SP", SharedFns.Convert_Grade(-3))
        Assert.Equal("", SharedFns.Convert_Grade(-9))
        Assert.Equal(3S, SharedFns.Convert_Grade("3rd"))
        Assert.Equal(3S, SharedFns.Convert_Grade("'3"))
        Assert.Equal(0S, SharedFns.Convert_Grade("K"))
        Assert.Equal(-1S, SharedFns.Convert_Grade("Pre-K"))
        Assert.Equal(14S, SharedFns.Convert_Grade("Sr.+2"))
        Assert.Equal(-9S, SharedFns.Convert_Grade("?"))
        ' Two is spelled out; others take a numeric suffix, with 11 to 13 endings taking th, so
        ' 113th.
        Assert.Equal("Second", SharedFns.numberth(2))
        Assert.Equal("21st", SharedFns.numberth(21))
        Assert.Equal("113th", SharedFns.numberth(113))
    End Sub

    <Fact>
    Public Sub Vision_limit_comes_from_the_acuity()
        ' Text that lacks a number on either side of the slash gives -1.
        Assert.Equal(50, SharedFns.Get_AbnVisionLimit("20/40"))
        Assert.Equal(25, SharedFns.Get_AbnVisionLimit("20/40+"))
        Assert.Equal(100, SharedFns.Get_AbnVisionLimit("20/20"))
        Assert.Equal(-1, SharedFns.Get_AbnVisionLimit("20"))
        Assert.Equal(-1, SharedFns.Get_AbnVisionLimit("20/"))
        Assert.Equal(-1, SharedFns.Get_AbnVisionLimit("x/40"))
        Dim a As String = "", b As String = ""
        ' Spaces around each part are trimmed; without a slash the second part is empty.
        SharedFns.BP_Parse(" 120 / 80 ", a, b)
        Assert.Equal(("120", "80"), (a, b))
        SharedFns.BP_Parse("118", a, b)
        Assert.Equal(("118", ""), (a, b))
    End Sub

    <Fact>
    Public Sub Sorting_returns_the_original_positions()
        Dim inds() As Integer = Nothing
        ' inds maps each sorted position to the original index: "a" (index 2) comes first and "c"
        ' (index 1) last, with both b's between.
        SharedFns.Sort_strs({"b", "c", "a", "B"}, inds)
        Assert.Equal(2, inds(0))
        Assert.Equal(1, inds(3))
        ' Two texts come back sorted as more do, with their original positions.
        Dim two() As String = {"z", "y"}
        SharedFns.Sort_strs(two, inds)
        Assert.Equal({1, 0}, inds)
        Assert.Equal({"y", "z"}, two)
        Dim col As New ObjectModel.Collection(Of String) From {"1>Zeta", "2>Alpha", "3>Mid"}
        ' Sorted by the text after the >, not by the leading number.
        Assert.Equal({"2>Alpha", "3>Mid", "1>Zeta"}, SharedFns.sortCol(col).ToArray)
    End Sub

    <Fact>
    Public Sub Soundex_codes_names()
        ' Soundex keeps the first letter and adds three digits: Robert and Rupert share R163, the
        ' h between s and c in Ashcraft does not split their code, Lee pads with zeros, and text
        ' with no letters gives empty.
        Assert.Equal("R163", SharedFns.Get_Soundex("Robert"))
        Assert.Equal("R163", SharedFns.Get_Soundex("Rupert"))
        Assert.Equal("A261", SharedFns.Get_Soundex("Ashcraft"))
        Assert.Equal("T522", SharedFns.Get_Soundex("Tymczak"))
        Assert.Equal("L000", SharedFns.Get_Soundex("Lee"))
        Assert.Equal("", SharedFns.Get_Soundex("--"))
    End Sub

    <Fact>
    Public Sub Ini_files_are_read_and_written_without_kernel32()
        Dim ini As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".ini")
        File.WriteAllLines(ini, {"[Index]", " Num = 2 ", "Quoted=""a b""", "Empty=", "[Other]", "Num=9"})
        ' Section and key names match in any case, and spaces around keys and values are trimmed.
        Assert.Equal("2", SafeNativeMethods.Get_INI_Val(ini, "index", "NUM"))
        ' Surrounding quotes are removed.
        Assert.Equal("a b", SafeNativeMethods.Get_INI_Val(ini, "Index", "Quoted"))
        ' An empty value falls back to the default, just as a missing key does; a missing file
        ' with no default gives empty.
        Assert.Equal("dflt", SafeNativeMethods.Get_INI_Val(ini, "Index", "Empty", "dflt"))
        Assert.Equal("dflt", SafeNativeMethods.Get_INI_Val(ini, "Index", "Missing", "dflt"))
        Assert.Equal("", SafeNativeMethods.Get_INI_Val(ini & ".none", "Index", "Num"))
        ' Set_INI_Val returns 1 here; it replaces an existing key, adds a new key into its
        ' section, and creates a new section, leaving other sections intact, as checked below.
        Assert.Equal(1, SafeNativeMethods.Set_INI_Val(ini, "Index", "Num", "3"))
        SafeNativeMethods.Set_INI_Val(ini, "Index", "Code1", "1005")
        SafeNativeMethods.Set_INI_Val(ini, "New", "Key", "v")
        Assert.Equal("3", SafeNativeMethods.Get_INI_Val(ini, "Index", "Num"))
        Assert.Equal("1005", SafeNativeMethods.Get_INI_Val(ini, "Index", "Code1"))
        Assert.Equal("9", SafeNativeMethods.Get_INI_Val(ini, "Other", "Num"))
        Assert.Equal("v", SafeNativeMethods.Get_INI_Val(ini, "New", "Key"))
    End Sub

End Class
