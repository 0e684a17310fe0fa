Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

''' <summary>The day's medication schedule and immunization compliance, over stored records.</summary>
<Collection("Database")>
Public Class DataJobsScheduleTests

    <Fact>
    Public Sub The_days_schedule_holds_the_meds_and_procedures_due_and_what_was_given()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim today As Date = Date.Today
        ' School 5 is the filter passed to LoadData below, so this student's meds and procedures
        ' fall within it.
        Dim kid As New Student With {.Last_Name = "Park", .First_Name = "Lee", .School_No = 5}
        ' DB_AddRec assigns Student_Key to kid, which is read on the next line.
        Call New Students().DB_AddRec(kid)
        Dim key As Integer = kid.Student_Key
        Dim med As New MedItem With {.Med_Code = "Albuterol", .Prescription = 1}
        Call New MedsList().DB_AddRec(med)
        Dim order As New MedGeneral With {.Student_Key = key, .Med_Key = med.Med_Key, .Med_No = 1, .Strength = "90 mcg"}
        Dim dose As New MedDose With {.Student_Key = key, .Med_Key = med.Med_Key, .Med_No = 1, .DoseTime_No = 1, .Seq_No = 1,
                                      .Dosage = "2 puffs", .Time_Of_Day = 1130, .Frequency = "Daily",
                                      .StartDate = today.AddDays(-30), .EndDate = today.AddDays(30)}
        ' Calc_Dose_No derives Dose_No from the dose's fields. The given medication below carries
        ' this number in Med_No.
        dose.Dose_No = dose.Calc_Dose_No()
        order.Doses.Add(dose)
        ' The tracking row's Current_Level of 150 is what the scheduled medication reports.
        order.Tracking.Add(New MedTrack With {.Student_Key = key, .Med_Key = med.Med_Key, .Med_No = 1, .Brought_Date = today.AddDays(-30),
                                              .Seq_No = 1, .Expiration_Date = today.AddYears(1), .Start_Level = 200, .Current_Level = 150})
        Call New MedGenerals().DB_AddRec(order)
        ' The procedure's name comes from the Lists section "Procedures" under key "4", which is
        ' the Proc_No used next.
        db.Put_to_Lists(1, "Procedures", "4", "Tube feeding")
        Call New Procedures().DB_AddRec(New Procedure With {.Student_Key = key, .Proc_No = 4, .Seq_No = 1, .Time_Of_Day = 1000,
                                                            .Frequency = "Daily", .FromDate = today.AddDays(-1), .Primary_Performer = "AB"})
        ' Today's visit gave the dose at 11:35.
        Dim vst As New Visit_Log With {.Student_Key = key, .Visit_Type = "Meds", .Visit_Date = today, .Time_In = 1135, .Admitted_By = "AB"}
        ' DB_AddRec assigns Visit_No. The given medication refers to it, and the schedule reports
        ' it.
        Call New Visit_Logs().DB_AddRec(vst)
        Call New Visit_Meds().DB_AddRec(New Visit_Med With {.Student_Key = key, .Visit_No = vst.Visit_No, .Med_Key = med.Med_Key,
                                                            .Med_No = dose.Dose_No, .Med_Time = 1130, .Dosage = "2 puffs"})

        Dim sched As New clsSchedMeds
        sched.LoadData(today, False, "5", "", New NA_Users)
        ' One dose and one procedure are due today, so the schedule holds 2 entries.
        Assert.Equal(2, sched.Count)
        ' The medication entry joins the med's code, the dose, the student's "Last, First" name
        ' and the 11:35 time given against the 11:30 schedule.
        Dim m As clsSchedMed = sched.First(Function(s) s.Med_Key = med.Med_Key)
        Assert.Equal("Albuterol", m.Med_Name)
        Assert.Equal("2 puffs", m.Dosage)
        Assert.Equal("Park, Lee", m.FullName)
        Assert.Equal(1130S, m.Sched_Time)
        Assert.Equal(1135S, m.Admin_Time)
        Assert.Equal(vst.Visit_No, m.Visit_No)
        Assert.Equal(150D, m.Current_Level)
        ' A procedure appears in the schedule with Med_Key -1, and its name in Med_Name.
        Dim p As clsSchedMed = sched.First(Function(s) s.Med_Key = -1)
        Assert.Equal("Tube feeding", p.Med_Name)
        Assert.Equal(1000S, p.Sched_Time)
    End Sub

    <Fact>
    Public Sub Compliance_is_judged_over_the_stored_immunizations()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim rules As String = Path.Combine(DataJobsDb.Folder, "Imms4TX4.ini")
        ' The rules file says code 1006 is required with two doses. The second dose must come at
        ' least 28 days after the first.
        File.WriteAllLines(rules, {"[Index]", "Num=1", "Code1=1006",
                                   "[1006]", "Num=2", "Required=Y",
                                   "[1006_1]", "Num=1", "[1006_1_1]", "Imm_Type=1", "Age_yr=1",
                                   "[1006_2]", "Num=1", "[1006_2_1]", "Imm_Type=2", "After_dose_day=28"})
        Dim rex As New ImmRex
        Assert.Equal(2, rex.FromFile(rules))
        Dim imms As New Immunizations
        imms.DB_AddNext(key, 1006S, #3/1/2016#)

        Dim stored As New Immunizations
        stored.Get_Immuns(key)
        Dim mmr As ImmVaccine = rex.Get_Reqs(1006)
        ' With one dose on 3/1/2016, the series is incomplete and the check returns a negative
        ' value. The second dose is due 28 days later, on 3/29/16.
        Assert.True(mmr.Check_ImmSeries(stored, "F", #1/1/2015#, 4S, #9/1/2024#) < 0)
        Assert.Equal("Second dose due (3/29/16).", mmr.Reason)

        imms.DB_AddNext(key, 1006S, #4/5/2016#)
        stored.Get_Immuns(key)
        ' The second dose on 4/5/2016 falls after 3/29/16, and the check now returns 0.
        Assert.Equal(0, mmr.Check_ImmSeries(stored, "F", #1/1/2015#, 4S, #9/1/2024#))
    End Sub

End Class
