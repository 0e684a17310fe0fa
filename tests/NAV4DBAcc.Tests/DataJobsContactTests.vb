Imports NAV4_DBAcc
Imports Xunit

''' <summary>Contacts and their links, alerts and their notes, through their list classes.</summary>
<Collection("Database")>
Public Class DataJobsContactTests

    <Fact>
    Public Sub Contacts_and_links_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        ' NewKey hands out increasing student keys, so rows written by different tests in the one
        ' database do not collide.
        Dim key As Integer = DataJobsDb.NewKey()
        Dim link As New ContLink With {.Source_Key = key, .Source_Type = "S", .Contact_Type = "Guardian"}
        link.ContactData.Last_Name = "Diaz"
        link.ContactData.First_Name = "Rosa"
        link.ContactData.Home_Phone = "555-0100"
        Dim links As New ContLinks
        ' Adding through ContLinks also stores the nested ContactData as a Contacts row. It writes
        ' the new Contact_Key back into that same object, which is why cont has a key right after.
        links.DB_AddRec(link)
        Dim cont As Contact = link.ContactData
        Assert.True(cont.Contact_Key > 0)

        cont.City = "Austin"
        Dim conts As New Contacts
        conts.DB_UpdRec(cont)
        Assert.Equal(1, conts.Get_Contacts(cont.Contact_Key))
        Assert.Equal("Austin", conts(0).City)
        Dim back As New ContLinks
        ' Get_Links loads by source key and type "S" and fills each link's ContactData, so the
        ' phone saved through the link comes back with it.
        Assert.Equal(1, back.Get_Links(key, "S"))
        Assert.Equal("555-0100", back(0).ContactData.Home_Phone)
        ' The link moves to another contact; saving it twice keeps one row, under the new key.
        Dim other As New Contact With {.Last_Name = "Diaz", .First_Name = "Ana", .Contact_Key = conts.Get_Next_Key()}
        conts.DB_AddRec(other)
        back(0).Contact_Key = other.Contact_Key
        ' Get_Data reloads ContactData for the link's new Contact_Key, so the link and its contact
        ' agree before the save.
        back(0).ContactData = back(0).Get_Data()
        back.DB_UpdRec(back(0))
        ' Saving the moved link a second time must not add a row. Get_Links still finds one, under
        ' the new contact key.
        back.DB_UpdRec(back(0))
        Assert.Equal(1, back.Get_Links(key, "S"))
        Assert.Equal(other.Contact_Key, back(0).Contact_Key)
        conts.DB_Delete(1, other.Contact_Key, 0, 0)

        ' DB_Delete by source key and type removes the student's links. The contact is then
        ' deleted by key, and both reloads return 0 rows.
        back.DB_Delete(1, key, "S", "")
        conts.DB_Delete(1, cont.Contact_Key, 0, 0)
        Assert.Equal(0, back.Get_Links(key, "S"))
        Assert.Equal(0, conts.Get_Contacts(cont.Contact_Key))
    End Sub

    <Fact>
    Public Sub Alerts_and_notes_are_added_updated_read_and_deleted()
        Dim db As Acc_DB = DataJobsDb.Join()
        Dim key As Integer = DataJobsDb.NewKey()
        Dim alert As New AlertGeneral With {.Student_Key = key, .Alert_No = 1, .Alert_Type = "Allergy", .AlertAllergy = "Bees",
                                            .StartDate = #9/1/2024#}
        Dim note As New AlertNote With {.Student_Key = key, .Alert_No = 1, .Seq_No = 1, .NurseInitials = "AB",
                                        .DateOfEntry = #9/2/2024#, .Notes = "EpiPen in office"}
        alert.Notes.Add(note)
        Dim alerts As New AlertGenerals
        alerts.DB_AddRec(alert)
        ' Changing a note is not enough on its own. The alert's Modified("Notes") flag is set so
        ' that DB_UpdRec writes the notes along with the alert.
        note.Confidential = True
        alert.Modified("Notes") = True
        alerts.DB_UpdRec(alert)

        Dim back As New AlertGenerals
        Assert.Equal(1, back.Get_Alerts(key))
        Assert.Equal(#9/1/2024#, back(0).StartDate)
        Assert.Equal("EpiPen in office", back(0).Notes(0).Notes)
        ' The only note was marked confidential before the update, so areAllConfidential is true
        ' after reloading.
        Assert.True(back(0).Notes.areAllConfidential())

        ' Notes go when the alert is saved without them, then the alert itself.
        back(0).Notes.Clear()
        ' With the flag set and an empty list, the update removes the stored notes: Get_Notes
        ' finds none for the student.
        back(0).Modified("Notes") = True
        back.DB_UpdRec(back(0))
        Assert.Equal(0, New AlertNotes().Get_Notes(key))
        back.DB_Delete(1, key)
        Assert.Equal(0, back.Get_Alerts(key))
    End Sub

End Class
