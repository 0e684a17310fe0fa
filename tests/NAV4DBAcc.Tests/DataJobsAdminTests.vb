Imports NAV4_DBAcc
Imports Xunit

''' <summary>Schools, their people and their settings, through their list classes.</summary>
<Collection("Database")>
Public Class DataJobsAdminTests

    ''' <summary>
    ''' Each test first calls DataJobsDb.Join and keeps the Acc_DB it returns; only some tests go on
    ''' to use it.
    ''' </summary>
    <Fact>
    Public Sub Teachers_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim tchrs As New Teachers
        Dim t As New Teacher With {.Last_Name = "Grey", .First_Name = "Ann", .Grade = 3}
        tchrs.DB_AddRec(t)
        ' DB_AddRec writes the new key back into t, and the later read and delete use that key.
        Assert.True(t.Teacher_Key > 0)
        t.Building = "North"
        tchrs.DB_UpdRec(t)
        Dim back As New Teachers
        ' Get_Teacher returns the number of rows it read, so 1 means the update did not add a row.
        Assert.Equal(1, back.Get_Teacher(t.Teacher_Key))
        Assert.Equal("North", back(0).Building)
        ' Grade comes back as a Short, hence 3S.
        Assert.Equal(3S, back(0).Grade)
        back.DB_Delete(1, t.Teacher_Key, 0, 0)
        Assert.Equal(0, back.Get_Teacher(t.Teacher_Key))
    End Sub

    <Fact>
    Public Sub Schools_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim schls As New Schools
        ' Unlike a teacher, a school's number is chosen by the caller.
        Dim s As New School With {.School_No = 7, .School_Name = "Lincoln", .State = "TX"}
        schls.DB_AddRec(s)
        s.Nurse_Name = "Ann Brown"
        schls.DB_UpdRec(s)
        Dim back As New Schools
        Assert.Equal(1, back.Get_Schools(7S))
        Assert.Equal("Ann Brown", back(0).Nurse_Name)
        back.DB_Delete(1, 7, 0, 0)
        Assert.Equal(0, back.Get_Schools(7S))
    End Sub

    <Fact>
    Public Sub Users_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim usrs As New NA_Users
        usrs.DB_AddRec(New NA_User(2, "AB", "Ann Brown") With {.Password = "pw", .Access_Level = "App_2"})
        usrs.DB_AddRec(New NA_User(2, "CD", "Carl Dunn") With {.Password = "pw2"})
        Dim back As New NA_Users
        Assert.Equal(2, back.Get_Users(2S))
        ' Lower-case "ab" finds the user added as "AB", so this lookup ignores case.
        Dim ab As NA_User = back.Find_Rec(2, "ab")
        Assert.Equal("Ann Brown", ab.User_Name)
        ab.Position = "Nurse"
        back.DB_UpdRec(ab)
        ' The list is the school's users: one taken out of it is deleted.
        back.Remove(back.Find_Rec(2, "CD"))
        ' The read-back count and Position show both the deletion and the earlier DB_UpdRec.
        back.DB_Update()
        Assert.Equal(1, back.Get_Users(2S))
        Assert.Equal("Nurse", back(0).Position)
    End Sub

    <Fact>
    Public Sub To_dos_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim todos As New To_Dos
        Dim seq As Short = To_Dos.Get_Next_Seq_No(3, "AB")
        todos.DB_AddRec(New To_Do(3, "AB") With {.Seq_No = seq, .ShortDescription = "Call mom", .Start_Date = #9/1/2024#})
        ' The next number is one above the sequence number just stored for school 3 and initials
        ' "AB".
        Assert.Equal(CShort(seq + 1), To_Dos.Get_Next_Seq_No(3, "AB"))
        Dim back As New To_Dos
        Assert.Equal(1, back.Get_To_Dos(3S, "AB"))
        back(0).Status = "Done"
        back.DB_UpdRec(back(0))
        ' This overload takes the school as a string, along with the sequence number.
        Assert.Equal(1, back.Get_To_Dos("3", "AB", seq))
        Assert.Equal("Done", back(0).Status)
        Assert.Equal(#9/1/2024#, back(0).Start_Date)
        ' Cleaned up with plain SQL; Get_To_Dos without initials then finds none for school 3.
        db.Run_SQL_Cmd(1, "Delete From To_Do Where School_No = 3")
        Assert.Equal(0, back.Get_To_Dos(3S))
    End Sub

    <Fact>
    Public Sub Form_letters_are_saved_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim letters As New FormLetters
        ' 8004 characters; the "tail" at the end shows the whole text comes back.
        Dim text As String = New String("x"c, 8000) & "tail"
        letters.Update(4S, "Welcome", text, "Regular", 1S)
        Assert.True(letters.Exists(4S, "Welcome", "Regular", 1S, False))
        Assert.Equal(text, letters.Fetch(4S, "Welcome", "Regular", 1S, False))
        ' Saving the same key again replaces the long text instead of adding a row.
        letters.Update(4S, "Welcome", "Short now", "Regular", 1S)
        Assert.Equal("Short now", letters.Fetch(4S, "Welcome", "Regular", 1S, False))
        letters.Delete(4S, "Welcome", "Regular", 1S, False)
        Assert.False(letters.Exists(4S, "Welcome", "Regular", 1S, False))
        ' A school without its own copy deletes nothing, and the shared default (999) stays.
        letters.Update(999S, "Welcome", "Default", "Regular", 1S)
        letters.Delete(4S, "Welcome", "Regular", 1S)
        Assert.True(letters.Exists(999S, "Welcome", "Regular", 1S, False))
        letters.Delete(999S, "Welcome", "Regular", 1S)
    End Sub

    <Fact>
    Public Sub External_documents_keep_their_data()
        Dim db As Acc_DB = DataJobsDb.Join()
        ' A fresh student key keeps these rows apart from those of other tests.
        Dim key As Integer = DataJobsDb.NewKey()
        Dim docs As New ExtDocuments
        Dim doc As New ExtDocument With {.Student_Key = key, .Document_Type = "Physician", .Seq_No = 1,
                                         .ShortDescription = "Note", .FileName = "note", .FileExtension = "pdf",
                                         .SaveDate = #9/2/2024#, .BlobData = {1, 2, 3, 250}}
        docs.DB_AddRec(doc, 1)
        doc.ShortDescription = "Note from Dr. Who"
        docs.DB_UpdRec(doc, 1)
        Dim back As New ExtDocuments
        Assert.Equal(1, back.Get_ExtDocs(key, "Physician"))
        Assert.Equal("Note from Dr. Who", back(0).ShortDescription)
        ' The bytes compare one by one, including 250.
        Assert.Equal(New Byte() {1, 2, 3, 250}, back(0).BlobData)
        Assert.Equal(#9/2/2024#, back(0).SaveDate)
        back.DB_Delete(1, key, "Physician", 1)
        ' With no document type given, nothing is left for the student.
        Assert.Equal(0, back.Get_ExtDocs(key))
    End Sub

    <Fact>
    Public Sub Lists_hold_the_ini_data()
        Dim db As Acc_DB = DataJobsDb.Join()
        db.Put_to_Lists(1, "Abnormal_Screen", "Height", "5")
        ' A second put to the same section and key replaces the value, so the read gives "6".
        db.Put_to_Lists(1, "Abnormal_Screen", "Height", "6")
        db.Put_to_Lists(1, "Abnormal_Screen", "Weight", "95")
        Assert.Equal("6", db.Get_from_Lists(1, "Abnormal_Screen", "Height", "0"))
        ' A section name of 17 to 32 characters is read back by its full name.
        db.Put_to_Lists(1, "Abnormal_Screen_Limits", "Vision", "20/40")
        Assert.Equal("20/40", db.Get_from_Lists(1, "Abnormal_Screen_Limits", "Vision", ""))
        Dim dat As New Ini_Data
        ' Height and Weight give two entries; the repeated Height put is counted once.
        Assert.Equal(2, dat.Get_INI(1, "Abnormal_Screen"))
        db.Clear_from_Lists(1, "Abnormal_Screen", "Height")
        ' Once the key is cleared, the read falls back to the default passed in.
        Assert.Equal("0", db.Get_from_Lists(1, "Abnormal_Screen", "Height", "0"))
        ' A school without its own entry reads the global one (school 999).
        Assert.Equal(1, dat.Get_INI(1, "Version4"))
        Assert.Equal("5.10.00", dat(0).Key_Value)
    End Sub

    <Fact>
    Public Sub TablesUpdated_logs_the_changes()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim log As TablesUpdated = Acc_DB.Share_TblsUpdated
        log.DB_AddRec(log.Cre8Rec(key, "Screenings", "Added"))
        Dim back As New TablesUpdated
        Assert.Equal(1, back.Get_Records(key))
        Assert.Equal("Screenings", back(0).TableName)
        ' The initials come back as "AB" even though this test never passes them to Cre8Rec.
        Assert.Equal("AB", back(0).Initials)
        ' Only the dates are compared, so the time of day does not matter.
        Assert.Equal(Date.Now.Date, back(0).UpdatedOn.Date)
        back.DB_Delete(1, key)
        Assert.Equal(0, back.Get_Records(key))
    End Sub

End Class
