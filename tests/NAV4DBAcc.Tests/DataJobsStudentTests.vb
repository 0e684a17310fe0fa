Imports NAV4_DBAcc
Imports Xunit

''' <summary>Students and the records kept with them, through their list classes.</summary>
<Collection("Database")>
Public Class DataJobsStudentTests

    <Fact>
    Public Sub A_student_with_sub_tables_is_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim studs As New Students
        ' Get_Next_Key supplies the student key, which falls between 100001 and 199999.
        Dim kid As New Student With {.Last_Name = "Roe", .First_Name = "Rick", .Gender = "M", .Date_of_Birth = #5/6/2014#,
                                     .Student_Key = studs.Get_Next_Key()}
        kid.Alertz2.Add(New AlertGeneral With {.Student_Key = kid.Student_Key, .Alert_No = 1, .Alert_Type = "Allergy", .AlertAllergy = "Peanuts"})
        Dim mom As New ContLink With {.Source_Key = kid.Student_Key, .Source_Type = "S", .Contact_Type = "P"}
        mom.ContactData.Last_Name = "Roe"
        mom.ContactData.First_Name = "Mary"
        kid.Contax.Add(mom)
        ' Adding the student also stores its alert and contact link. The change log gets one
        ' AlertGeneral row under the student's key.
        studs.DB_AddRec(kid)
        Assert.InRange(kid.Student_Key, 100001, 199999)
        Assert.Equal(1, DataJobsDb.Rows(db, "TablesUpdated", "Student_Key = " & kid.Student_Key & " And TableName = 'AlertGeneral'"))

        kid.Last_Name = "Rowe"
        ' Modified("STUDENT") and Modified("ALERTZ") mark the parts that DB_UpdRec writes: the new
        ' last name and the second alert.
        kid.Modified("STUDENT") = True
        kid.Alertz2.Add(New AlertGeneral With {.Student_Key = kid.Student_Key, .Alert_No = 2, .Alert_Type = "Alert", .AlertAllergy = "Asthma"})
        kid.Modified("ALERTZ") = True
        studs.DB_UpdRec(kid)

        Dim back As New Students
        Assert.Equal(1, back.Get_Students(kid.Student_Key))
        Assert.Equal("Rowe, Rick", back(0).FullName)
        Assert.Equal(#5/6/2014#, back(0).Date_of_Birth)
        Assert.Equal(2, back(0).Alertz2.Count)
        ' Of the two alerts, only the one typed "Allergy" is counted.
        Assert.Equal(1, back(0).Alertz2.CountAllergies())
        Assert.Equal("Roe, Mary", back(0).Contax(0).ContactData.FullName)
        ' Get_Key finds the student whatever the case of the names, so "ROWE" and "rick" match
        ' "Rowe, Rick".
        Assert.Equal(kid.Student_Key, back.Get_Key("ROWE", "rick"))

        back(0).Alertz2.DB_Delete(1, kid.Student_Key)
        Assert.Equal(0, New AlertGenerals().Get_Alerts(kid.Student_Key))
    End Sub

    <Fact>
    Public Sub A_care_plans_nic_noc_links_are_saved_with_an_explicit_database_type()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim links As New IHP_NicNocs
        links.Add(New IHP_NicNoc With {.Student_Key = key, .IHP_No = 1, .Seq_No = 1, .Diagnosis_No = 10})
        ' The 1 is the database type, the same as Database_Type=1 in the INI that Join writes.
        links.DB_Add(1)
        Assert.Equal(1, DataJobsDb.Rows(db, "IHP_NicNocV4", "Student_Key = " & key))
        links(0).Diagnosis_No = 11
        ' DB_Update with the database type and student key rewrites the student's links. One row
        ' remains, now with Diagnosis_No 11.
        links.DB_Update(1, key)
        Assert.Equal(1, DataJobsDb.Rows(db, "IHP_NicNocV4", "Student_Key = " & key & " And Diagnosis_No = 11"))
    End Sub

End Class
