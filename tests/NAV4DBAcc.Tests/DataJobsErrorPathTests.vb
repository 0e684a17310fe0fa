Imports NAV4_DBAcc
Imports Xunit

''' <summary>What the list classes do with a duplicate key, a missing row and a record short of data.</summary>
<Collection("Database")>
Public Class DataJobsErrorPathTests

    <Fact>
    Public Sub Adding_a_record_whose_key_is_taken_updates_it()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim tchrs As New Teachers
        Dim t As New Teacher With {.Last_Name = "Hall", .First_Name = "Bo"}
        ' The teacher is added without a key. DB_AddRec fills School_No and Teacher_Key into t,
        ' and the next add reuses both.
        tchrs.DB_AddRec(t)
        ' A second add with the same key updates the row instead of failing. The reload therefore
        ' finds one teacher, named "Bob".
        tchrs.DB_AddRec(New Teacher With {.School_No = t.School_No, .Teacher_Key = t.Teacher_Key, .Last_Name = "Hall", .First_Name = "Bob"})
        Dim back As New Teachers
        Assert.Equal(1, back.Get_Teacher(t.Teacher_Key))
        Assert.Equal("Bob", back(0).First_Name)

        ' A setting written insert-first (as the settings lists write them) is updated the same way.
        db.Put_to_Lists(1, "Global", "ImmConsExmptMos", "12", True)
        ' Put_to_Lists with True tries the insert first. On the existing key it updates instead,
        ' so the stored value becomes "24".
        db.Put_to_Lists(1, "Global", "ImmConsExmptMos", "24", True)
        Assert.Equal("24", db.Get_from_Lists(1, "Global", "ImmConsExmptMos", ""))
    End Sub

    <Fact>
    Public Sub Updating_a_missing_row_adds_it_and_reading_or_deleting_one_is_harmless()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim alerts As New AlertGenerals
        ' DB_UpdRec on an alert that was never added inserts it, so one alert is read back.
        alerts.DB_UpdRec(New AlertGeneral With {.Student_Key = key, .Alert_No = 1, .Alert_Type = "Alert", .AlertAllergy = "Seizures"})
        Assert.Equal(1, alerts.Get_Alerts(key))
        Assert.Equal("Seizures", alerts(0).AlertAllergy)

        ' Reading keys with no rows gives a count of 0. Deleting alerts for an absent student key
        ' leaves this student's alert in place.
        Assert.Equal(0, New Students().Get_Students(999999))
        Assert.Equal(0, New Contacts().Get_Contacts(999999))
        alerts.DB_Delete(1, 999999)
        Assert.Equal(1, alerts.Get_Alerts(key))
    End Sub

    <Fact>
    Public Sub A_student_without_a_name_is_not_added()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim studs As New Students
        Dim kid As New Student With {.Student_Key = studs.Get_Next_Key(), .Gender = "F"}
        ' A student with no last or first name raises InvalidConstraintException, and no row is
        ' stored for that key.
        Assert.Throws(Of Data.InvalidConstraintException)(Sub() studs.DB_AddRec(kid))
        Assert.Equal(0, studs.Get_Students(kid.Student_Key))
    End Sub

End Class
