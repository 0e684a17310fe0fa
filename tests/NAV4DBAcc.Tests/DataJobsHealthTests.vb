Imports NAV4_DBAcc
Imports Xunit

''' <summary>Immunizations and notices, screenings, procedures, IHPs and their NIC/NOC links.</summary>
<Collection("Database")>
Public Class DataJobsHealthTests

    <Fact>
    Public Sub Immunizations_and_notices_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim imms As New Immunizations
        ' DB_AddNext numbers doses per student and code. The second call for 1006 gets
        ' Treatment_No 2 with the 2019 date.
        imms.DB_AddNext(key, 1006S, #9/1/2015#)
        imms.DB_AddNext(key, 1006S, #9/1/2019#)
        Dim back As New Immunizations
        Assert.Equal(2, back.Get_Immuns(key, 1006S))
        ' The rows come back with Treatment_No 1 first, so back(1) is the second dose.
        Assert.Equal(2S, back(1).Treatment_No)
        Assert.Equal(#9/1/2019#, back(1).Immunized_On)
        back(0).Imm_Result = "ok"
        back.DB_UpdRec(back(0))
        ' DB_Delete takes school, student, code and treatment number. Removing dose 2 leaves dose
        ' 1, whose Imm_Result edit was saved just before.
        back.DB_Delete(1, key, 1006, 2)
        Assert.Equal(1, back.Get_Immuns(key))
        Assert.Equal("ok", back(0).Imm_Result)
        ' A treatment-0 row gives way to the next dose; the numbered doses of that code stay.
        imms.DB_AddRec(New Immunization With {.Student_Key = key, .Immuniz_Code = 1007, .Treatment_No = 1, .Immunized_On = #9/1/2016#})
        imms.DB_AddRec(New Immunization With {.Student_Key = key, .Immuniz_Code = 1007, .Treatment_No = 0, .Deferral_Date = #9/1/2020#})
        ' DB_AddNext replaces the treatment-0 row with the next dose instead of adding beside it,
        ' so 1007 ends with 2 rows, not 3.
        imms.DB_AddNext(key, 1007S, #9/1/2020#)
        Assert.Equal(2, back.Get_Immuns(key, 1007S))

        Dim notes As New ImmuNots
        notes.Add(New ImmuNotc With {.Student_Key = key, .Notice_Date = #10/1/2024#, .Immunizations = "MMR", .SentBy_Inits = "AB"})
        ' DB_Add is called after each Add. It stores the new notice without repeating the earlier
        ' one, and the two stored notices get Notice_No 1 and 2.
        notes.DB_Add()
        notes.Add(New ImmuNotc With {.Student_Key = key, .Notice_Date = #11/1/2024#, .Immunizations = "Tdap"})
        notes.DB_Add()
        Dim sent As New ImmuNots
        Assert.Equal(2, sent.Get_Notices(key))
        Assert.Equal({1S, 2S}, sent.Select(Function(n) n.Notice_No).OrderBy(Function(n) n))
        ' Deleting notice 1 of the student leaves the Tdap notice as the only one.
        sent.DB_Delete(1, key, 1, 0)
        Assert.Equal(1, sent.Get_Notices(key))
        Assert.Equal("Tdap", sent(0).Immunizations)
    End Sub

    <Fact>
    Public Sub Screenings_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim scrns As New Screenings
        Dim vis As New Screening With {.Student_Key = key, .Screening_Type = "Vision", .Screening_Date = #9/15/2024#,
                                       .Screening_Measure = "Far", .Screening_Value = "20:20", .School_No = 1}
        ' A screening row is identified by student, type and date. Get_Scrns and DB_Delete take
        ' the same three values.
        scrns.DB_AddRec(vis)
        vis.Screening_Value = "20:40"
        vis.Referred = True
        scrns.DB_UpdRec(vis)
        Dim back As New Screenings
        Assert.Equal(1, back.Get_Scrns(key, "Vision", #9/15/2024#))
        Assert.Equal("20:40", back(0).Screening_Value)
        Assert.True(back(0).Referred)
        back.DB_Delete(1, key, "Vision", #9/15/2024#)
        ' Get_Scrns with only the student key reads screenings of every type and date, and finds
        ' none after the delete.
        Assert.Equal(0, back.Get_Scrns(key))
    End Sub

    <Fact>
    Public Sub Procedures_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim procs As New Procedures
        ' Time_Of_Day holds a clock time as an integer such as 1000, read back as the Short 1000S.
        ' TextFld1's bracketed text is stored as given.
        Dim p As New Procedure With {.Student_Key = key, .Proc_No = 4, .Seq_No = 1, .Time_Of_Day = 1000, .Frequency = "Daily",
                                     .FromDate = #9/1/2024#, .ToDate = #6/1/2025#, .TextFld1 = "[Catheter]"}
        procs.DB_AddRec(p)
        p.Location = "Clinic"
        procs.DB_UpdRec(p)
        Dim back As New Procedures
        Assert.Equal(1, back.Get_Procs(key))
        Assert.Equal("Clinic", back(0).Location)
        Assert.Equal("[Catheter]", back(0).TextFld1)
        Assert.Equal(1000S, back(0).Time_Of_Day)
        back.DB_Delete(1, key)
        Assert.Equal(0, back.Get_Procs(key))
    End Sub

    <Fact>
    Public Sub IHPs_and_their_nic_noc_links_are_added_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim plans As New IHPs
        Dim plan As New IHP With {.Student_Key = key, .IHP_No = 1, .Seq_No = 1, .IHP_Name = "Asthma", .FromDate = #9/1/2024#}
        plans.DB_AddRec(plan)
        plan.Notes = "Inhaler in office"
        plans.DB_UpdRec(plan)
        Dim back As New IHPs
        Assert.Equal(1, back.Get_IHPs(key))
        Assert.Equal("Inhaler in office", back(0).Notes)

        Dim nn As New IHP_NicNoc With {.Student_Key = key, .IHP_No = 1, .Seq_No = 1, .Diagnosis_No = 10}
        Dim outc As New Outcome With {.Outcome_No = 20}
        outc.Indicators.Add(New Indicator With {.Indicator_No = 30, .CurrentLevel = 2, .MaintainLevel = 3, .Increase2Level = 4})
        Dim intv As New Intervention With {.Intervention_No = 40}
        intv.Activities.AddRange({41, 42})
        outc.Interventions.Add(intv)
        nn.Outcomes.Add(outc)
        Dim links As New IHP_NicNocs
        ' DB_AddRec stores the link together with its nested outcomes, indicators, interventions
        ' and activities.
        links.DB_AddRec(nn, -1)
        Dim read As New IHP_NicNocs
        ' Get_NicNocs reads by student, IHP number and sequence, and rebuilds the tree from the
        ' stored rows. Outcome 20 comes back with indicator levels up to 4 and intervention
        ' activities 41 and 42.
        Assert.Equal(1, read.Get_NicNocs(key, 1S, 1))
        Dim o As Outcome = read(0).Outcomes(0)
        Assert.Equal(20, o.Outcome_No)
        Assert.Equal(4, o.Indicators(0).Increase2Level)
        Assert.Equal({41, 42}, o.Interventions(0).Activities)

        ' The NIC/NOC texts come from the catalogue tables; a link is marked as used.
        db.Run_SQL_Cmd(1, "Insert Into Diagnoses Values (10, 'Risk of suffocation')")
        db.Run_SQL_Cmd(1, "Insert Into Diag2Outc Values (10, 20, 0)")
        ' GetText looks up the catalogue text for a diagnosis number, here the Diagnoses row just
        ' inserted.
        Assert.Equal("Risk of suffocation", NNLinks.GetText(Acc_DB.NN_Type.nn_Diagnosis, 10))
        ' Update_Usage sets Use_It on the Diag2Outc row for diagnosis 10 and outcome 20.
        ' ScalarResult reports the bit as "True".
        NNLinks.Update_Usage(Acc_DB.NN_Type.nn_Outcome, 10, 20, True)
        Assert.Equal("True", db.ScalarResult(1, "Select Use_It From Diag2Outc Where Diagnosis_No = 10 And Outcome_No = 20"))
        ' The outcomes of a chosen diagnosis are all listed, the last one too.
        db.Run_SQL_Cmd(1, "Insert Into Diag2Outc Values (10, 21, 1)")
        ' Diag2Outc now holds outcomes 20 and 21 for diagnosis 10, one with Use_It 0 and one with
        ' 1. Both are returned, in order.
        Assert.Equal({20, 21}, New NNLinks().GetNumList(Acc_DB.NN_Type.nn_Outcome, New ObjectModel.Collection(Of Integer) From {10}))
        ' Activities are listed for the chosen interventions and indicators for the chosen outcomes.
        db.Run_SQL_Cmd(1, "Insert Into Activities Values (40, 41, 'Use spacer', 1)")
        db.Run_SQL_Cmd(1, "Insert Into Indicators Values (20, 30, 'Peak flow', '', 1)")
        ' Each result matches the two number columns of the catalogue row just inserted:
        ' intervention 40 with activity 41, and outcome 20 with indicator 30.
        Assert.Equal({40, 41}, New NNLinks().GetNumList(Acc_DB.NN_Type.nn_Activity, New ObjectModel.Collection(Of Integer) From {40, 0}))
        Assert.Equal({20, 30}, New NNLinks().GetNumList(Acc_DB.NN_Type.nn_Indicator, New ObjectModel.Collection(Of Integer) From {20, 0}))

        ' An outcome that follows a row with no outcome (number 0) is kept with its indicator.
        db.Run_SQL_Cmd(1, "Insert Into IHP_NicNocV4 Values (" & key & ", 1, 1, 11, 0, 0, 0, 0)")
        db.Run_SQL_Cmd(1, "Insert Into IHP_NicNocV4 Values (" & key & ", 1, 1, 11, 22, 0, 30, 20304)")
        ' The two raw rows load as two links, and the second keeps its single outcome 22 with
        ' indicator 30.
        Assert.Equal(2, read.Get_NicNocs(key, 1S, 1))
        Assert.Equal(22, read(1).Outcomes.Single().Outcome_No)
        Assert.Equal(30, read(1).Outcomes(0).Indicators.Single().Indicator_No)

        ' The link list deletes by student key alone, while IHPs take the school as well. Both
        ' reloads then return 0 rows.
        read.DB_Delete(key)
        back.DB_Delete(1, key)
        Assert.Equal(0, read.Get_NicNocs(key, 1S, 1))
        Assert.Equal(0, back.Get_IHPs(key))
    End Sub

End Class
