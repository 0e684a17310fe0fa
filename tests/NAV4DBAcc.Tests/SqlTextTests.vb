Imports NAV4_DBAcc
Imports Xunit

''' <summary>How 001 writes values and statements into SQL text.</summary>
Public Class SqlTextTests

    <Fact>
    Public Sub Prep_Fld_quotes_text_dates_and_flags()
        ' Text is trimmed, single quotes are doubled, and the result is wrapped in quotes; null or
        ' blank text becomes a single quoted space, not ''.
        Assert.Equal("'O''Brien'", GenDB.Prep_Fld(" O'Brien "))
        Assert.Equal("' '", GenDB.Prep_Fld(CStr(Nothing)))
        Assert.Equal("' '", GenDB.Prep_Fld("   "))
        ' A length cuts the raw text first, to the 5 characters ab'cd, and escapes after.
        Assert.Equal("'ab''cd'", GenDB.Prep_Fld("ab'cdef", 5S))
        ' Dates are written yyyy/MM/dd; passing True adds the 24-hour time, and Date.MinValue is
        ' written as 1900/01/01.
        Assert.Equal("'2024/03/05'", GenDB.Prep_Fld(#3/5/2024 2:07:09 PM#))
        Assert.Equal("'2024/03/05 14:07:09'", GenDB.Prep_Fld(#3/5/2024 2:07:09 PM#, True))
        Assert.Equal("'1900/01/01'", GenDB.Prep_Fld(Date.MinValue))
        Assert.Equal("'2024/03/05'", GenDB.Prep_Fld(1S, #3/5/2024#, False))
        Assert.Equal("'2024/03/05 00:00:00'", GenDB.Prep_Fld(2S, #3/5/2024#, True))
        ' Booleans become 1 and 0, and numbers are written bare.
        Assert.Equal("1", GenDB.Prep_Fld(True))
        Assert.Equal("0", GenDB.Prep_Fld(2S, False))
        Assert.Equal("42", GenDB.Prep_Fld(42))
    End Sub

    <Fact>
    Public Sub A_record_gives_its_values_and_its_update()
        Dim trk As New MedTrack With {.Student_Key = 7, .Med_Key = 2, .Med_No = 30201, .Brought_Date = #9/3/2024#,
                                      .Seq_No = 1, .Start_Level = 30, .Current_Level = 12.5D, .Brought_By = "Mom"}
        ' Text lists every column in order; the unset Expiration_Date and Disposition come out as
        ' '1900/01/01' and ' '.
        Assert.Equal("7, 2, 30201, '2024/09/03', 1, '1900/01/01', 30, 12.5, 'Mom', ' '", trk.Text(","))
        ' The WHERE clause uses the key columns Student_Key, Med_Key, Med_No, Brought_Date and
        ' Seq_No; the other columns go in SET.
        Assert.Equal(" SET Expiration_Date = '1900/01/01', Start_Level = 30, Current_Level = 12.5, Brought_By = 'Mom'," &
                     " Disposition = ' ' WHERE Student_Key = 7 AND Med_Key = 2 AND Med_No = 30201" &
                     " AND Brought_Date = '2024/09/03' AND Seq_No = 1", trk.BuildUpdateStatement())
    End Sub

    <Fact>
    Public Sub A_list_deletes_the_rows_it_no_longer_holds()
        Dim trks As New MedTracks
        ' With no student given and no rows, there is nothing to delete.
        Assert.Equal("", trks.BuildDeleteStatement(0))
        Assert.Equal("Delete From MedTrack Where Student_Key = 7 And Med_Key = -999", trks.BuildDeleteStatement(7))
        trks.Add(New MedTrack With {.Student_Key = 7, .Med_Key = 2, .Med_No = 1, .Brought_Date = #9/3/2024#, .Seq_No = 1})
        trks.Add(New MedTrack With {.Student_Key = 7, .Med_Key = 2, .Med_No = 1, .Brought_Date = #9/9/2024#, .Seq_No = 2})
        ' Rows of that student and med that the list does not hold are deleted; each held row is
        ' kept by its Brought_Date and Seq_No.
        Assert.Equal("Delete From MedTrack Where Student_Key = 7 And Med_Key = 2 And Med_No = 1 And Not (" &
                     "(Brought_Date = '2024/09/03' And Seq_No = 1) OR (Brought_Date = '2024/09/09' And Seq_No = 2))",
                     trks.BuildDeleteStatement(7))
        Dim vsts As New Visit_Logs
        vsts.Add(New Visit_Log With {.Student_Key = 7, .Visit_No = 3, .Revision_No = 0})
        vsts.Add(New Visit_Log With {.Student_Key = 7, .Visit_No = 3, .Revision_No = 1})
        ' Visit_Logs works the other way: it deletes exactly the rows it holds, matched by visit
        ' and revision, and takes the student from the rows when 0 is passed.
        Assert.Equal("Delete From Visit_Log Where Student_Key = 7 And ((Visit_No = 3 And Revision_No = 0) OR (Visit_No = 3 And Revision_No = 1))",
                     vsts.BuildDeleteStatement(0))
    End Sub

End Class
