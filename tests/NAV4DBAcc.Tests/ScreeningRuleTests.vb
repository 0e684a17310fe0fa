Imports NAV4_DBAcc
Imports Xunit

''' <summary>Screening pass/fail by type, vision and hearing limits, and the parsing they rest on.</summary>
Public Class ScreeningRuleTests

    ''' <summary>
    ''' Rates one screening for a girl aged 10; Is_Abnormal gives 0 for normal and higher codes for
    ''' kinds of abnormal.
    ''' </summary>
    Private Shared Function Rating(typ As String, value As String) As Integer
        Dim scr As New Screening With {.Screening_Type = typ, .Screening_Value = value}
        Dim gndr As String = "F", age As Integer = 10
        Return scr.Is_Abnormal(gndr, age)
    End Function

    <Fact>
    Public Sub Each_screening_type_has_its_own_abnormal_rule()
        ' Spinal: N/A and readings up to 3 are normal, 4.6 gives 1, 8 gives 2, and text that is
        ' not a number gives 3.
        Assert.Equal(0, Rating("Spinal", "N/A"))
        Assert.Equal(0, Rating("Spinal", "3"))
        Assert.Equal(1, Rating("Spinal", "4.6"))
        Assert.Equal(2, Rating("Spinal", "8"))
        Assert.Equal(3, Rating("Spinal", "curve"))
        ' Acanthosis 0 is normal and 2 abnormal; Drug looks for Positive; Other with Refer is
        ' abnormal.
        Assert.Equal(0, Rating("Acanthosis", "0"))
        Assert.Equal(1, Rating("Acanthosis", "2"))
        Assert.Equal(0, Rating("Dental", "pass"))
        Assert.Equal(1, Rating("Head Lice", "nits"))
        Assert.Equal(0, Rating("Drug", "Negative"))
        Assert.Equal(1, Rating("Drug", "Positive"))
        Assert.Equal(1, Rating("Other", "Refer"))
    End Sub

    <Fact>
    Public Sub Hearing_fails_at_the_limit_of_missed_tones()
        ' The value holds two N marks, one lower case; with a limit of 2 missed tones this fails,
        ' and with 3 it passes.
        Dim scr As New Screening With {.Screening_Type = "Hearing", .Screening_Value = "YnNY"}
        Assert.False(scr.Did_Pass_Hearing(2))
        Assert.True(scr.Did_Pass_Hearing(3))
    End Sub

    <Fact>
    Public Sub Vision_fails_each_eye_at_or_below_the_limit()
        Dim older As Date = Date.Today.AddYears(-10), young As Date = Date.Today.AddYears(-4)
        Dim scr As New Screening With {.Screening_Type = "Vision"}
        ' The limit for 20/40 is 50, as SharedFnsTests checks.
        Dim lim As Integer = SharedFns.Get_AbnVisionLimit("20/40")
        ' The value is first eye:second eye; the result is 1 for the first eye failing, 2 for the
        ' second, 3 for both, and FAIL counts as a failed eye.
        scr.Screening_Value = "20/20:20/20" : Assert.Equal(0, scr.Passed_Vision(older, lim))
        scr.Screening_Value = "20/20:20/50" : Assert.Equal(2, scr.Passed_Vision(older, lim))
        scr.Screening_Value = "20/50:20/60" : Assert.Equal(3, scr.Passed_Vision(older, lim))
        scr.Screening_Value = "FAIL:20/20" : Assert.Equal(1, scr.Passed_Vision(older, lim))
        ' Young children fail at 20/50 and worse, or when the eyes differ by 50 points.
        scr.Screening_Value = "20/40:20/20" : Assert.Equal(2, scr.Passed_Vision(young, lim))
        scr.Screening_Value = "20/60:20/20" : Assert.Equal(1, scr.Passed_Vision(young, lim))
        scr.Screening_Value = "20/30:20/40" : Assert.Equal(0, scr.Passed_Vision(young, lim))
    End Sub

    <Fact>
    Public Sub Values_split_into_eyes_and_into_height_and_weight()
        ' Bare numbers gain the 20/ prefix, 0 reads as N/A, and a leading minus is dropped while a
        ' trailing + stays.
        Dim scr As New Screening With {.Screening_Value = "40:0:-30+"}
        Dim l As String = "", r As String = "", b As String = ""
        scr.VisionParse(l, r, b)
        Assert.Equal(("20/40", "N/A", "20/30+"), (l, r, b))
        Dim ht, wt As Double
        scr.Screening_Value = "48.502:60.25"
        ' False reads height and weight from Screening_Value; 48.502 comes back rounded to 48.5.
        scr.HtWtParse(False, ht, wt)
        Assert.Equal((48.5, 60.25), (ht, wt))
        scr.Screening_Value = "1062"
        scr.HtWtParse(False, ht, wt)
        ' A single number gives a height of 62 and a weight of 0.
        Assert.Equal((62.0, 0.0), (ht, wt))
        scr.ExtraInfo = "note|50:70"
        ' True reads from ExtraInfo, after the |.
        scr.HtWtParse(True, ht, wt)
        Assert.Equal((50.0, 70.0), (ht, wt))
    End Sub

End Class

''' <summary>Height/weight percentiles from the HeightWeight table, and the BP category they lead to.</summary>
<Collection("Database")>
Public Class GrowthAndBloodPressureTests

    ''' <summary>
    ''' The median height in the table is 138 cm; times 0.3937 gives about 54.33 inches, the unit
    ''' Get_Pct takes.
    ''' </summary>
    Private Shared ReadOnly Ht50 As Double = 138 * 0.3937

    ''' <summary>
    ''' Heights in cm and weights in kg for boys aged 10 at percentiles 5, 25, 50, 75 and 95.
    ''' </summary>
    Public Sub New()
        RuleDb.Open("Growth")
        Dim rows As New HtsWts
        For Each r In {(5, 128, 25), (25, 134, 28), (50, 138, 32), (75, 143, 36), (95, 150, 45)}
            rows.DB_AddRec(New HtWt With {.Gender = "M", .Age = 10, .Measure_Type = "H", .Percentile = CShort(r.Item1), .Value = r.Item2})
            rows.DB_AddRec(New HtWt With {.Gender = "M", .Age = 10, .Measure_Type = "W", .Percentile = CShort(r.Item1), .Value = r.Item3})
        Next
    End Sub

    <Fact>
    Public Sub Percentiles_interpolate_between_table_rows()
        Dim hw As New HtsWts
        Assert.Equal(50, hw.Get_Pct("M", 10, "H", Ht50))
        ' 53.5 in is about 135.9 cm, between 134 (25th) and 138 (50th): 25 + 25 × 1.9 / 4 ≈ 37.
        Assert.Equal(37, hw.Get_Pct("M", 10, "H", 53.5))
        ' 50 in is 127 cm, below the lowest row, so it holds at 5; 62 in (157.5 cm) is above the
        ' highest and gives 95; with no rows for girls the result is 0.
        Assert.Equal(5, hw.Get_Pct("M", 10, "H", 50))
        Assert.Equal(95, hw.Get_Pct("M", 10, "H", 62))
        Assert.Equal(0, hw.Get_Pct("F", 10, "H", 53.5))
        Dim larger As String = "", pct As String = "", avg As String = ""
        ' 70 lb is about 31.75 kg, between 28 (25th) and 32 (50th): 25 + 25 × 3.75 / 4 ≈ 48, so
        ' 52% are larger; avg is the 50th-percentile weight of 32 kg in pounds.
        hw.Get_Stats("M", 10, "W", 70, larger, pct, avg)
        Assert.Equal(("52%", "48%"), (larger, pct))
        Assert.Equal(32 * 2.2046, CDbl(avg), 6)
    End Sub

    <Fact>
    Public Sub Growth_screening_flags_weight_and_height_outside_the_limits()
        Dim rate = Function(v As String)
                       Dim scr As New Screening With {.Screening_Type = "Ht/Wt", .Screening_Value = v}
                       Dim gndr As String = "M", months As Integer = 120
                       Return scr.Is_Abnormal(gndr, months)
                   End Function
        ' 54.33 in is the 50th height percentile and 70 lb about the 48th weight percentile, so
        ' the result is normal; the other cases push weight or height out.
        Assert.Equal(0, rate("54.33:70"))
        Assert.Equal(2, rate("54.33:105"))
        ' 50 in sits at the 5th height percentile; 62 in sits at the 95th, with 40 lb (about 18
        ' kg) far below the 5th weight.
        Assert.Equal(3, rate("50:70"))
        Assert.Equal(7, rate("62:40"))
    End Sub

    <Fact>
    Public Sub Child_blood_pressure_is_rated_against_the_height_percentile()
        Dim bp As New BloodPressures
        ' Each reading is rated at the median height, 54.33 inches.
        Dim rate = Function(sys As Integer, dia As Integer) bp.Assessment_Text(bp.Assessment_Percentiles("M", 10, Ht50, sys, dia))
        Assert.Equal(5000500, bp.Assessment_Percentiles("M", 10, Ht50, 100, 60))
        Assert.Equal("Normal", rate(110, 70))
        Assert.Equal("Prehypertensive", rate(117, 78))
        Assert.Equal("Stage 1 hypertensive", rate(125, 85))
        Assert.Equal("Stage 1 hypertensive", rate(130, 60))
        Assert.Equal("Stage 2 hypertensive", rate(140, 60))
        Assert.Equal(4, bp.Assessment_No(bp.Assessment_Percentiles("M", 10, Ht50, 100, 95), "D"))
        ' Readings that cannot be rated give 0.
        Assert.Equal(0, bp.Assessment_Percentiles("X", 10, Ht50, 120, 80))
        ' Unknown gender, age 2, a height of 20 inches, and a reading of 40/40 each fall outside
        ' what can be rated.
        Assert.Equal(0, bp.Assessment_Percentiles("M", 2, Ht50, 120, 80))
        Assert.Equal(0, bp.Assessment_Percentiles("M", 10, 20, 120, 80))
        Assert.Equal(0, bp.Assessment_Percentiles("M", 10, Ht50, 40, 40))

        ' Over 17, fixed adult bands are rated on the same scale.
        Dim adult = Function(sys As Integer, dia As Integer) bp.Assessment_Text(bp.Assessment_Percentiles("F", 30, 0, sys, dia))
        Assert.Equal("Normal", adult(110, 70))
        Assert.Equal("Prehypertensive", adult(130, 85))
        Assert.Equal("Stage 1 hypertensive", adult(150, 70))
        Assert.Equal("Stage 2 hypertensive", adult(110, 105))

        ' The height for a BP screening comes from ExtraInfo after the |, here the median height;
        ' 125/85 rates Stage 1 above, and Is_Abnormal gives 3.
        Dim scr As New Screening With {.Screening_Type = "Blood Press", .Screening_Value = "125/85", .ExtraInfo = "|54.33:70"}
        Dim gndr As String = "M", age As Integer = 10
        Assert.Equal(3, scr.Is_Abnormal(gndr, age))
    End Sub

End Class
