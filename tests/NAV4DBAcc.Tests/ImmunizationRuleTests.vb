Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

''' <summary>
''' Compliance with a state's immunization rules, read from a rules INI (ImmRex.FromFile) and
''' judged per vaccine, dose and condition (ImmVaccine, ImmDose, ImmReq). The rules here: vaccine
''' 1005 needs two doses, the second (the last of the series) at least 28 days after the first.
''' </summary>
<Collection("Database")>
Public Class ImmunizationRuleTests

    ''' <summary>
    ''' Fixed birth date for every check; ages and the dose-from-year condition are counted from it.
    ''' </summary>
    Private ReadOnly dob As Date = #1/1/2015#
    Private ReadOnly rex As New ImmRex

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own database and its own
    ''' freshly read rules.
    ''' </summary>
    Public Sub New()
        RuleDb.Open("Imms")
        Dim ini As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".ini")
        ' The Index section lists vaccine codes; each vaccine section gives its dose count, each
        ' dose section its condition count, and each condition section the fields checked, such as
        ' the 28-day gap for dose 2.
        File.WriteAllLines(ini, {"[Index]", "Num=1", "Code1=1005",
                                 "[1005]", "Num=2", "Required=Y",
                                 "[1005_1]", "Num=1", "[1005_1_1]", "Imm_Type=1",
                                 "[1005_2]", "Num=1", "[1005_2_1]", "Imm_Type=2", "After_dose_day=28"})
        Assert.Equal(2, rex.FromFile(ini))
    End Sub

    ''' <summary>
    ''' Stamps every record with code 1005 so the series is judged under that vaccine's rules,
    ''' always as of 9/1/2024; the vaccine is returned too, so its Reason and DueDate can be read.
    ''' </summary>
    Private Function Check(ParamArray recs() As Immunization) As (Result As Integer, Vac As ImmVaccine)
        Dim imms As New Immunizations
        For Each r As Immunization In recs
            r.Immuniz_Code = 1005
            imms.Add(r)
        Next
        Dim vac As ImmVaccine = rex.Get_Reqs(1005)
        Dim assess As Date = #9/1/2024#
        Return (vac.Check_ImmSeries(imms, "F", dob, 4S, assess), vac)
    End Function

    <Fact>
    Public Sub The_rules_file_gives_vaccines_doses_and_conditions()
        Assert.Equal(1, rex.Count())
        ' Count with a code gives the doses of that vaccine; with a code and a dose it gives the
        ' conditions of that dose.
        Assert.Equal(2, rex.Count(1005S))
        Assert.Equal(1, rex.Count(1005S, 2S))
        Assert.True(rex.Get_Reqs(1005).Is_Required)
    End Sub

    <Fact>
    Public Sub A_full_series_is_up_to_date()
        Assert.Equal(0, Check(New Immunization With {.Immunized_On = #3/1/2016#, .Treatment_No = 1},
                              New Immunization With {.Immunized_On = #4/5/2016#, .Treatment_No = 2}).Result)
    End Sub

    <Fact>
    Public Sub Missing_and_early_doses_are_not_compliant()
        Dim r = Check(New Immunization With {.Immunized_On = #3/1/2016#, .Treatment_No = 1})
        Assert.True(r.Result < 0)
        ' The due date is the first dose plus 28 days: 3/1/2016 + 28 = 3/29/2016, 2016 being a
        ' leap year.
        Assert.Equal("Second dose due (3/29/16).", r.Vac.Reason)
        Assert.Equal(#3/29/2016#, r.Vac.DueDate)

        r = Check(New Immunization With {.Immunized_On = #3/1/2016#, .Treatment_No = 1},
                  New Immunization With {.Immunized_On = #3/11/2016#, .Treatment_No = 2})
        Assert.True(r.Result < 0)
        ' 3/11/2016 is only 10 days after 3/1/2016, short of the 28 required.
        Assert.Equal("Dose 2 is not valid because time since last dose is not adequate.", r.Vac.Reason)

        r = Check()
        Assert.True(r.Result < 0)
        Assert.Equal("No doses for this vaccine.", r.Vac.Reason)
    End Sub

    <Fact>
    Public Sub A_later_dose_is_timed_from_the_doses_on_record_when_fewer_were_used()
        ' used is passed ByRef into CheckReq, so after each call it holds the doses counted so
        ' far.
        Dim used As Integer, rv As Integer, why As String = "", due As Date
        Dim check = Function(req As ImmReq, usedBefore As Integer, doses As Date())
                        used = usedBefore
                        req.CheckReq(Nothing, New ObjectModel.Collection(Of Date)(doses), New ObjectModel.Collection(Of Date),
                                     "F", dob, 4S, #9/1/2024#, used, rv, why, due, New List(Of String))
                        Return rv
                    End Function
        ' Dose 2 came 9 days after dose 1; dose 3 is 7 months after dose 1, two doses back.
        Assert.Equal(0, check(New ImmReq With {.Flags = "....X...X", .After_dose_day = 28, .Between2_dose_mo = 6}, 1,
                              {#3/1/2016#, #3/10/2016#, #10/1/2016#}))
        Assert.Equal(3, used)
        ' Dose 1 came before age 1; dose 2 is 2 months after it.
        Assert.Equal(0, check(New ImmReq With {.Flags = "..X.X....", .Dose_from_yr = 1, .After_dose_day = 28}, 0,
                              {#12/1/2015#, #2/1/2016#}))
        ' With the birth date 1/1/2015, dose 1 on 12/1/2015 falls before the first birthday, and
        ' dose 2 on 2/1/2016 is 62 days later, beyond the 28 required.
        Assert.Equal(2, used)
    End Sub

    <Fact>
    Public Sub Exemptions_and_set_due_dates_take_over_when_doses_are_missing()
        Dim r = Check(New Immunization With {.Exemption = "Medical"})
        ' With no doses, an exemption gives 7 and a deferral gives 1 rather than a negative
        ' result; Reason names the exemption.
        Assert.Equal(7, r.Result)
        Assert.Equal("Exemption: Medical", r.Vac.Reason)

        r = Check(New Immunization With {.Deferral_Date = #10/1/2024#})
        ' 10/1/2024 is after the 9/1/2024 assessment date, so the deferral still holds.
        Assert.Equal(1, r.Result)
        Assert.Equal("The Next Due date you have set is still in the future.", r.Vac.Reason)
    End Sub

End Class
