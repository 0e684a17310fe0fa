Imports NAV4_DBAcc
Imports Xunit

''' <summary>Visits with the meds, procedures, reviews, specials and assessments recorded in them.</summary>
<Collection("Database")>
Public Class DataJobsVisitTests

    ''' <summary>
    ''' Adds one visit with two revisions and a record of each child type for a fresh student key,
    ''' then reads each back and deletes the visit.
    ''' </summary>
    <Fact>
    Public Sub A_visit_and_its_records_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim logs As New Visit_Logs
        Dim vst As New Visit_Log With {.Student_Key = key, .Visit_Type = "Ill", .Visit_Date = #10/2/2024#, .Time_In = 930,
                                       .Temperature = 99.1, .School_No = 1}
        ' DB_AddRec numbers the visit; as the key is new, the test expects visit 1 to be written
        ' back into vst.
        logs.DB_AddRec(vst)
        Assert.Equal(1S, vst.Visit_No)
        Dim rev As New Visit_Log
        ' The revision copies the visit's fields, so it shares Student_Key and Visit_No with
        ' revision 0 and differs only in Revision_No and what is set after the copy.
        Visit_Logs.Copy(vst, rev)
        rev.Revision_No = 1
        rev.Notes = "Sent home"
        logs.DB_AddRec(rev)
        rev.Time_Out = 1015
        ' Time_Out is set after the revision was added, so reading 1015 back shows that DB_UpdRec
        ' rewrites the row matched by its key.
        logs.DB_UpdRec(rev)

        Dim num As Short = vst.Visit_No
        ' Each child record names the same student, visit and revision 1, which is how the Get_
        ' calls below find them.
        Call New Visit_Meds().DB_AddRec(New Visit_Med With {.Student_Key = key, .Visit_No = num, .Revision_No = 1, .Med_Key = 3,
                                                            .Med_No = 1, .Med_Time = 1130, .Dosage = "1 tab", .Administer_By = "AB"})
        Call New Visit_Procs().DB_AddRec(New Visit_Proc With {.Student_Key = key, .Visit_No = num, .Revision_No = 1, .Proc_No = 4,
                                                              .Seq_No = 1, .Proc_Start = 1000, .Administer_By = "AB"})
        ' Reviews take their values positionally and are read back by student and visit only, with
        ' no revision number.
        Call New Visit_Reviews().DB_AddRec_Vals(key, num, #10/3/2024 8:30:00 AM#, "Reviewed", "AB", "Parent", "Follow-up", 1S)
        Call New Visit_Spcls().DB_AddRec(New Visit_Spcl With {.Student_Key = key, .Visit_No = num, .Revision_No = 1,
                                                              .Visit_Type = "PeakFlow", .Measure_1 = 300, .MoreData2 = "zone"})
        Call New Visit_ImpAsses().DB_AddRec(New Visit_ImpAss With {.Student_Key = key, .Visit_No = num, .Revision_No = 1,
                                                                   .AtRisk_Gen = "Y", .BP_Systolic = 120, .Temperature = 98.6D})

        ' The log shows the visit's highest revision only.
        Dim back As New Visit_Logs
        Assert.Equal(1, back.Get_Log(key))
        Assert.Equal(1S, back(0).Revision_No)
        Assert.Equal("Sent home", back(0).Notes)
        Assert.Equal(1015S, back(0).Time_Out)
        Dim vms As New Visit_Meds
        Assert.Equal(1, vms.Get_Meds(key, num, 1S))
        Assert.Equal("1 tab", vms(0).Dosage)
        Dim vps As New Visit_Procs
        Assert.Equal(1, vps.Get_Procs(key, num, 1S))
        Dim rvs As New Visit_Reviews
        Assert.Equal(1, rvs.Get_Revs(key, num))
        Assert.Equal(#10/3/2024 8:30:00 AM#, rvs(0).Date_Time)
        Dim sps As New Visit_Spcls
        Assert.Equal(1, sps.Get_Spcls(key, num, 1S))
        Assert.Equal("zone", sps(0).MoreData2)
        Dim ias As New Visit_ImpAsses
        Assert.Equal(1, ias.Get_ImpAssessments(key, num, 1S))
        Assert.Equal(120S, ias(0).BP_Systolic)

        ' Deleting the visit must also remove its meds, procedures, specials and assessments, as
        ' the zero counts below check.
        back.DB_Delete(1S, key, CInt(num), -1)
        Assert.Equal(0, back.Get_Log(key))
        Assert.Equal(0, vms.Get_Meds(key, num, 1S))
        Assert.Equal(0, vps.Get_Procs(key, num, 1S))
        Assert.Equal(0, sps.Get_Spcls(key, num, 1S))
        Assert.Equal(0, ias.Get_ImpAssessments(key, num, 1S))
    End Sub

End Class
