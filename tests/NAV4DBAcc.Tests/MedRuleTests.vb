Imports NAV4_DBAcc
Imports Xunit

''' <summary>Medication supply (tracks), what remains of it, and the status of supplies and doses.</summary>
Public Class MedRuleTests

    ''' <summary>
    ''' Read once per run; supplies below are placed relative to it because MedCount and the change
    ''' dates work from today.
    ''' </summary>
    Private Shared ReadOnly Today As Date = Date.Today

    <Fact>
    Public Sub A_supply_is_current_coming_or_past_as_of_a_date()
        Dim asOf As Date = #9/10/2024#
        ' A Start_Level of -1 marks an adjustment row, which gets status -1 whatever its dates.
        Assert.Equal(-1, New MedTrack With {.Start_Level = -1}.Status(asOf))
        ' Status codes here: 2 current (brought by asOf and not expired), 1 coming (brought after
        ' asOf), 0 past (expired before asOf).
        Assert.Equal(2, New MedTrack With {.Brought_Date = #9/1/2024#}.Status(asOf))
        Assert.Equal(1, New MedTrack With {.Brought_Date = #9/20/2024#}.Status(asOf))
        Assert.Equal(0, New MedTrack With {.Brought_Date = #9/1/2024#, .Expiration_Date = #9/5/2024#}.Status(asOf))
        ' A future Brought_Date wins over a far-off expiry, giving 1 rather than 2.
        Assert.Equal(1, New MedTrack With {.Brought_Date = #10/1/2024#, .Expiration_Date = #12/1/2025#}.Status(asOf))
        Dim trks As New MedTracks
        Assert.Equal(2, trks.Status(asOf))
        trks.Add(New MedTrack With {.Brought_Date = #10/1/2024#, .Expiration_Date = #12/1/2025#})
        trks.Add(New MedTrack With {.Brought_Date = #9/20/2024#})
        ' An empty list gave 2; both supplies now held are brought after 9/10/2024, so the list
        ' rates as coming.
        Assert.Equal(1, trks.Status(asOf))
        Assert.Equal(2, New MedDose With {.StartDate = #9/1/2024#}.Status(asOf))
        Assert.Equal(1, New MedDose With {.StartDate = #9/1/2025#}.Status(asOf))
        Assert.Equal(0, New MedDose With {.StartDate = #10/1/2024#}.Status(asOf))
    End Sub

    <Fact>
    Public Sub A_procedure_order_is_active_discontinued_or_inactive_as_of_a_date()
        ' As Status() does for today: ended since the school year began (8/15) is discontinued.
        Dim asOf As Date = #10/1/2024#
        ' The date is fixed instead of today, and that school year began 8/15/2024; 2 is active
        ' (started, no end), 1 is discontinued or not yet started, 0 is ended before the school
        ' year.
        Assert.Equal(2, New Procedure With {.FromDate = #9/1/2024#}.Status(asOf))
        ' Ended 9/20/2024, after the 8/15/2024 start, so it is discontinued rather than inactive.
        Assert.Equal(1, New Procedure With {.FromDate = #9/1/2024#, .ToDate = #9/20/2024#}.Status(asOf))
        Assert.Equal(1, New Procedure With {.FromDate = #11/1/2024#}.Status(asOf))
        ' Ended 6/1/2024, before 8/15/2024, so it is inactive.
        Assert.Equal(0, New Procedure With {.FromDate = #9/1/2023#, .ToDate = #6/1/2024#}.Status(asOf))
    End Sub

    <Fact>
    Public Sub What_remains_counts_current_supplies_and_their_adjustments()
        Dim med As New MedGeneral
        ' Supply 1: 30 brought, 10 left, good for another 100 days.
        med.Tracking.Add(New MedTrack With {.Brought_Date = Today.AddDays(-10), .Seq_No = 1, .Start_Level = 30, .Current_Level = 10,
                                           .Expiration_Date = Today.AddDays(100)})
        ' The adjustment has no Brought_Date or Seq_No of its own; AssociatedSeqNo 1 ties its 2 to
        ' supply 1, and its own past expiry does not drop it from that sum.
        med.Tracking.Add(New MedTrack With {.Start_Level = -1, .AssociatedSeqNo = 1, .Current_Level = 2,
                                           .Expiration_Date = Today.AddDays(-1)})
        ' Supply 2 expired yesterday, so none of its 5 counts below.
        med.Tracking.Add(New MedTrack With {.Brought_Date = Today.AddDays(-40), .Seq_No = 2, .Start_Level = 20, .Current_Level = 5,
                                           .Expiration_Date = Today.AddDays(-1)})
        ' Index 0 is supply 1: 10 plus 2 from its adjustment gives 12; an index past the end gives
        ' 0.
        Assert.Equal(12D, med.Tracking.Adjusted_Current_Level(0))
        Assert.Equal(0D, med.Tracking.Adjusted_Current_Level(5))
        Dim starting As Double
        ' The remaining count includes the adjustment (12), while starting takes only supply 1's
        ' start level, 30.
        Assert.Equal(12.0, SharedFns.CalcMedsRemainingSub(med, starting))
        Assert.Equal(30.0, starting)
        ' MedCount gives 10, supply 1's current level alone, without the adjustment.
        Assert.Equal(10D, med.MedCount())
        ' A supply with no expiry (stored as 1/1/1900) is still on hand.
        med.Tracking.Add(New MedTrack With {.Brought_Date = Today.AddDays(-5), .Seq_No = 4, .Start_Level = 8, .Current_Level = 8})
        ' 10 + 8 = 18.
        Assert.Equal(18D, med.MedCount())
        med.Tracking.Add(New MedTrack With {.Brought_Date = Today.AddDays(-1), .Seq_No = 3, .Start_Level = 0,
                                           .Expiration_Date = Today.AddDays(100)})
        ' A supply with a Start_Level of 0 turns the whole count to -1, whatever the others hold.
        Assert.Equal(-1D, med.MedCount())
    End Sub

    <Fact>
    Public Sub A_med_expires_within_the_school_year_or_before_it()
        ' The school year began 8/15/2024, so by 9/10/2024 an expiry on 9/5/2024 falls within it
        ' and one on 6/1/2024 falls before it.
        Dim byDate As Date = #9/10/2024#
        ' Builds a med whose supply was brought and whose dose started on 1/5/2024, so only the
        ' supply's expiry and the dose's end change between cases.
        Dim med = Function(exp As Date, doseEnd As Date)
                      Dim m As New MedGeneral
                      m.Tracking.Add(New MedTrack With {.Brought_Date = #1/5/2024#, .Expiration_Date = exp})
                      m.Doses.Add(New MedDose With {.StartDate = #1/5/2024#, .EndDate = doseEnd})
                      Return m
                  End Function
        ' Supply expired 9/5, inside the school year, gives 1; a supply lasting to 12/1 gives 2;
        ' supply and dose both ended 6/1, before the year began, give 0.
        Assert.Equal(1, med(#9/5/2024#, #6/1/2024#).hasExpired(byDate))
        Assert.Equal(2, med(#12/1/2024#, #6/1/2024#).hasExpired(byDate))
        Assert.Equal(0, med(#6/1/2024#, #6/1/2024#).hasExpired(byDate))
        ' A dose still running into 2025 gives 2 even though the supply expired on 6/1/2024.
        Assert.Equal(2, med(#6/1/2024#, #6/1/2025#).hasExpired(byDate))
        ' Available needs both the supply and the dose to run past byDate; either one ending first
        ' gives False.
        Assert.True(med(#12/1/2024#, #6/1/2025#).isAvailable(byDate))
        Assert.False(med(#9/5/2024#, #6/1/2025#).isAvailable(byDate))
        Assert.False(med(#12/1/2024#, #6/1/2024#).isAvailable(byDate))
        ' An empty expiry or end date is stored and read back as 1/1/1900: it never runs out.
        Assert.Equal(2, med(#1/1/1900#, #1/1/1900#).hasExpired(byDate))
        Assert.True(med(#1/1/1900#, #1/1/1900#).isAvailable(byDate))
        ' Made current while its supply and dose only start later: an undated supply and dose
        ' already count as active, so none is added.
        Dim meds As New MedGenerals
        Dim later As MedGeneral = med(#1/1/1900#, #1/1/1900#)
        later.Strength = "10 mg"
        ' Only the start dates move into the future; the undated expiry and end still read as
        ' 1/1/1900.
        later.Tracking(0).Brought_Date = Today.AddDays(5)
        later.Doses(0).StartDate = Today.AddDays(5)
        meds.Add(later)
        meds.SubstituteMed(later, "10 mg", True)
        Assert.Equal(1, later.Tracking.Count)
        Assert.Equal(1, later.Doses.Count)
    End Sub

    <Fact>
    Public Sub A_strength_change_ends_the_old_doses_yesterday()
        Dim meds As New MedGenerals
        Dim med As New MedGeneral With {.Student_Key = 5, .Med_Key = 3, .Med_No = 1, .Strength = "200 mg", .IsNew = False}
        med.Doses.Add(New MedDose With {.Student_Key = 5, .Med_Key = 3, .Med_No = 1, .Dosage = "1 tab", .StartDate = #9/1/2024#})
        ' AddChangeRec returns True, gives med Med_No 2 for the new strength, and leaves the ended
        ' history copy first in the list.
        Assert.True(meds.AddChangeRec(med))
        ' The history copy of a dose without an end date is ended too, not left open beside the new one.
        Assert.Equal(Today.AddDays(-1), meds(0).Doses(0).EndDate)
        Assert.Equal(2, med.Med_No)
    End Sub

End Class

''' <summary>When a PRN medication or procedure may be given again on the same day.</summary>
<Collection("Database")>
Public Class PrnTimingTests

    ''' <summary>
    ''' One fixed day; the constructor records a dose given at 9:00 on it.
    ''' </summary>
    Private ReadOnly day As Date = #9/3/2024#
    Private ReadOnly givenVisit As Short

    ''' <summary>
    ''' Student 7 gets a visit at 9:00 with med key 3, Med_No 30001, given at 900; each test reruns
    ''' this on a new database.
    ''' </summary>
    Public Sub New()
        RuleDb.Open("Prn")
        Dim vst As New Visit_Log With {.Student_Key = 7, .Revision_No = 0, .Visit_Date = day, .Time_In = 900}
        Call New Visit_Logs().DB_AddRec(vst)
        givenVisit = vst.Visit_No
        Call New Visit_Meds().DB_AddRec(New Visit_Med With {.Student_Key = 7, .Visit_No = givenVisit, .Revision_No = 0,
                                                           .Med_Key = 3, .Med_No = 30001, .Med_Time = 900})
    End Sub

    ''' <summary>
    ''' Asks whether student 7 may have med 3 again on the test day at the given HHMM time; the
    ''' default visit number is not the recorded visit, so the 9:00 dose counts against it.
    ''' </summary>
    Private Function Ok(freq As String, time As Integer, Optional visitNo As Integer = -999, Optional medNo As Integer = 30001) As Boolean
        Return SharedFns.PRN_TimeFrame_OK(freq, 7, day, visitNo, 3, medNo, time, "Pat", False)
    End Function

    <Fact>
    Public Sub The_day_s_visits_for_a_med_are_found()
        ' Finds the visits that day in which the student was given that med.
        Dim found As Visit_Logs = SharedFns.Get_Visit_Info(7, 3, 30001, day)
        Assert.Equal(1, found.Count)
        Assert.Equal(givenVisit, found(0).Visit_No)
        Assert.Equal(1, SharedFns.Get_Visit_Info(7, 3, 30000, day).Count)
        Assert.Equal(0, SharedFns.Get_Visit_Info(7, 3, 30002, day).Count)
        ' Visits from other days are not returned.
        Assert.Equal(0, SharedFns.Get_Visit_Info(7, 3, 30001, day.AddDays(1)).Count)
    End Sub

    <Fact>
    Public Sub A_PRN_waits_its_hours_and_keeps_to_its_daily_count()
        ' A plain PRN with no interval is allowed 5 minutes after the last dose.
        Assert.True(Ok("PRN", 905))
        ' q4h from 9:00 needs 13:00, so 12:00 is refused and 13:30 is allowed.
        Assert.False(Ok("PRN q4h", 1200))
        Assert.True(Ok("PRN q4h", 1330))
        ' "every 4 hours" is read the same way as q4h.
        Assert.False(Ok("PRN every 4 hours", 1200, medNo:=30000))
        ' When checking from inside the visit that gave the dose, that dose is not counted, so
        ' 10:00 passes.
        Assert.True(Ok("PRN q4h", 1000, visitNo:=givenVisit))
        ' 1X allows one dose a day, already given at 9:00; 2X leaves room for a second.
        Assert.False(Ok("1X PRN", 1500))
        Assert.True(Ok("2X PRN", 1500))
    End Sub

End Class
