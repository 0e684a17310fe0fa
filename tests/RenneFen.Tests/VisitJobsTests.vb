Imports Xunit
Imports NAV4_DBAcc

''' <summary>
''' The rules under the clinic-visit jobs that sit outside the windows (Generic): how much a given
''' dose takes from a student's supply (VisitDtl, DaysMedsProcs), and the one-line visit summary
''' the visit lists show (Visits, VisitDtl's student information).
''' </summary>
Public Class VisitJobsTests

    <Theory>
    <InlineData("250 mg", 250)>
    <InlineData("3.5 pills", 3.5)>
    <InlineData("  1   tablespoon ", 1)>
    <InlineData("2", 2)>
    <InlineData("", 0)>
    <InlineData("two tablets", 0)>
    Public Sub DoseTakenFromSupply_IsTheNumberTheDosageStartsWith(dosage As String, taken As Double)
        Assert.Equal(CDec(taken), Generic.MedCount_Get(dosage))
    End Sub

    <Theory>
    <InlineData("0000", 2400)>
    <InlineData("12:00a", 2400)>
    <InlineData("2:15p", 1415)>
    Public Sub TimeGiven_IsTheHhmmOfTheDay_MidnightBeing2400(typed As String, hhmm As Integer)
        Dim errMsg As String = Nothing
        Assert.Equal(hhmm, Generic.ValidateTime(typed, errMsg))
        Assert.Equal("", errMsg)
    End Sub

    <Fact>
    Public Sub VisitSummary_IsTheFirstTextGiven_OnOneLine()
        Dim vst As New Visit_Log With {.ShortDescrip = "", .Student_Explanation = "Headache" & vbCrLf & "Med given(TYL)",
                                       .Notes = "Sent back to class"}
        Assert.Equal("Headache/Med given(TYL)", Generic.VisitDescrip(vst))

        vst.ShortDescrip = "Daily med (INS) 1"
        Assert.Equal("Daily med (INS) 1", Generic.VisitDescrip(vst))

        vst.ShortDescrip = "" : vst.Student_Explanation = "" : vst.Notes = "[No Show] missed insulin"
        Assert.Equal("[No Show] missed insulin", Generic.VisitDescrip(vst))
    End Sub

    <Fact>
    Public Sub PrivacyHistoryRow_TellsAnAfternoonReviewFromAMorningOne()
        Dim rev As New Visit_Review With {.Date_Time = #3/05/2021 2:05:00 PM#, .Reason = "Parent asked"}
        Assert.Equal("03/05/21 14:05: Parent asked", New dispPriv(rev).Text)
    End Sub

End Class
