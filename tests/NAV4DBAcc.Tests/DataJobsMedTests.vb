Imports NAV4_DBAcc
Imports Xunit

''' <summary>Medications: the list of meds, a student's orders with their doses and supply, sliding scales.</summary>
<Collection("Database")>
Public Class DataJobsMedTests

    <Fact>
    Public Sub The_meds_list_is_added_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim meds As New MedsList
        Dim med As New MedItem With {.Med_Code = "Ibuprofen", .Description = "Pain", .Presentation_Order = 1}
        ' DB_AddRec assigns Med_Key into the same MedItem, so the key is above 0 right after.
        meds.DB_AddRec(med)
        Assert.True(med.Med_Key > 0)
        Dim back As New MedsList
        ' Load_col fills the list from the database before Get_Code can map a key to its code.
        back.Load_col("")
        Assert.Equal("Ibuprofen", back.Get_Code(med.Med_Key))
        back.DB_Delete(1, med.Med_Key, 0, 0)
        Dim after As New MedsList
        after.Load_col("")
        ' After the delete, a fresh load no longer holds the key, and Get_Code gives "" for it.
        Assert.Equal("", after.Get_Code(med.Med_Key))
    End Sub

    <Fact>
    Public Sub A_med_order_with_doses_and_supply_is_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        ' The order carries one dose and one supply-tracking row. DB_AddRec stores all three.
        Dim order As New MedGeneral With {.Student_Key = key, .Med_Key = 3, .Med_No = 1, .Strength = "200 mg", .Phys_Sig = True}
        order.Doses.Add(New MedDose With {.Student_Key = key, .Med_Key = 3, .Med_No = 1, .DoseTime_No = 1, .Seq_No = 1,
                                          .Dosage = "1 tab", .Time_Of_Day = 1130, .Frequency = "Daily", .StartDate = #9/1/2024#, .EndDate = #6/1/2025#})
        order.Tracking.Add(New MedTrack With {.Student_Key = key, .Med_Key = 3, .Med_No = 1, .Brought_Date = #9/1/2024#, .Seq_No = 1,
                                              .Expiration_Date = #9/1/2025#, .Start_Level = 30, .Current_Level = 30, .Brought_By = "Mom"})
        Dim orders As New MedGenerals
        orders.DB_AddRec(order)

        order.Doses(0).Dosage = "2 tabs"
        ' order("Dose") and order("Track") flag the dose and tracking collections as changed, so
        ' DB_UpdRec writes the edited dosage and level along with the order.
        order("Dose") = True
        order.Tracking(0).Current_Level = 28.5D
        order("Track") = True
        orders.DB_UpdRec(order)

        Dim back As New MedGenerals
        Assert.Equal(1, back.Get_Meds(key))
        Assert.Equal("200 mg", back(0).Strength)
        Assert.True(back(0).Phys_Sig)
        Assert.Equal("2 tabs", back(0).Doses(0).Dosage)
        Assert.Equal(1130S, back(0).Doses(0).Time_Of_Day)
        ' The Decimal level 28.5 comes back unchanged.
        Assert.Equal(28.5D, back(0).Tracking(0).Current_Level)
        Assert.Equal("Mom", back(0).Tracking(0).Brought_By)

        ' Doses and Tracking are deleted through their own DB_Delete by school and student.
        ' back(0) is still in memory after the order rows are deleted, so its collections remain
        ' reachable.
        back.DB_Delete(1, key)
        back(0).Doses.DB_Delete(1, key)
        back(0).Tracking.DB_Delete(1, key)
        Assert.Equal(0, back.Get_Meds(key))
        ' Fresh dose and tracking lists confirm that none of the three tables holds rows for the
        ' student.
        Assert.Equal(0, New MedDoses().Get_Doses(key))
        Assert.Equal(0, New MedTracks().Get_Tracks(key))
    End Sub

    <Fact>
    Public Sub Sliding_scales_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim scales As New SlidingScales
        Dim sc As New SlidingScale With {.Student_Key = key, .Seq_No = 1, .Ref_Key = 3, .Ref_No = 1, .BG_Target = 120,
                                         .BG_CorrectionFactor1 = 50, .BG_Threshhold1 = 150, .CarbCoverage = 15, .BG_AdminAfterHrs = 2.5D}
        ' The scale is saved, then updated with notes. The Decimal BG_AdminAfterHrs of 2.5 comes
        ' back as 2.5D.
        scales.DB_AddRec(sc)
        sc.Notes = "Before lunch"
        scales.DB_UpdRec(sc)
        Dim back As New SlidingScales
        Assert.Equal(1, back.Get_Scales(key))
        Assert.Equal(120, back(0).BG_Target)
        Assert.Equal(2.5D, back(0).BG_AdminAfterHrs)
        Assert.Equal("Before lunch", back(0).Notes)
        back.DB_Delete(1, key)
        Assert.Equal(0, back.Get_Scales(key))
    End Sub

End Class
