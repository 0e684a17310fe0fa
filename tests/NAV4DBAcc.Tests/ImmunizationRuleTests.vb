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

    Private ReadOnly dob As Date = #1/1/2015#
    Private ReadOnly rex As New ImmRex

    Public Sub New()
        RuleDb.Open("Imms")
        Dim ini As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".ini")
        File.WriteAllLines(ini, {"[Index]", "Num=1", "Code1=1005",
                                 "[1005]", "Num=2", "Required=Y",
                                 "[1005_1]", "Num=1", "[1005_1_1]", "Imm_Type=1",
                                 "[1005_2]", "Num=1", "[1005_2_1]", "Imm_Type=2", "After_dose_day=28"})
        Assert.Equal(2, rex.FromFile(ini))
    End Sub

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
        Assert.Equal("Second dose due (3/29/16).", r.Vac.Reason)
        Assert.Equal(#3/29/2016#, r.Vac.DueDate)

        r = Check(New Immunization With {.Immunized_On = #3/1/2016#, .Treatment_No = 1},
                  New Immunization With {.Immunized_On = #3/11/2016#, .Treatment_No = 2})
        Assert.True(r.Result < 0)
        Assert.Equal("Dose 2 is not valid because time since last dose is not adequate.", r.Vac.Reason)

        r = Check()
        Assert.True(r.Result < 0)
        Assert.Equal("No doses for this vaccine.", r.Vac.Reason)
    End Sub

    <Fact>
    Public Sub Exemptions_and_set_due_dates_take_over_when_doses_are_missing()
        Dim r = Check(New Immunization With {.Exemption = "Medical"})
        Assert.Equal(7, r.Result)
        Assert.Equal("Exemption: Medical", r.Vac.Reason)

        r = Check(New Immunization With {.Deferral_Date = #10/1/2024#})
        Assert.Equal(1, r.Result)
        Assert.Equal("The Next Due date you have set is still in the future.", r.Vac.Reason)
    End Sub

End Class
