Imports NAV4_DBAcc
Imports Xunit

''' <summary>
''' Steps of the start and of AdminCP that run without a window, on the SQL Server stand-in: the
''' program-wide lists SetUserData loads for the windows, and AdminCP's student-name filter.
''' </summary>
Public Class StartLoginTests

    <Fact>
    Public Sub SetUserData_PutsTheBlankFirstEntry_TheWindowsCountOn_InEachList()
        Dim connStr As String = StartOnDb("RenneFen_Login")
        Seed()

        ProjStuf.SetUserData(connStr, 1S, "AB", True)
        Assert.Equal("", ProjStuf.studlst_All(0).Student_Name)
        Assert.Contains("Doe", ProjStuf.studlst_All(1).Student_Name)
        Assert.Equal(-1, ProjStuf.Teacherlst_All(0).Teacher_Key)
        Assert.Equal("Smith", ProjStuf.Teacherlst_All(1).Last_Name)
        Assert.Equal({"", "3rd"}, ProjStuf.Gradelst_All)
    End Sub

    <Fact>
    Public Sub NameFilter_FindsTheStudentsWhoseLastNameStartsWithTheText_OnSqlServer()
        StartOnDb("RenneFen_NameFilter")
        Seed()

        For Each typ As ProjStuf.eDBType In {ProjStuf.eDBType.SQLsr, ProjStuf.eDBType.SQLsr_Ex}
            Dim found As New StudLst
            Assert.Equal(1, found.Load_col(ProjStuf.NameFilter(typ, "do")))
            Assert.Contains("Doe", found(0).Student_Name)
        Next
    End Sub

    ''' <summary>A third-grade student, his teacher and the school's grade list.</summary>
    Private Shared Sub Seed()
        Acc_DB.Share_TblsUpdated.Initials = "AB"   ' the nurse the login names in the change log
        ProjStuf.DB_Access.Put_to_Lists(1S, "School_Grade", "ListItem_0", "3rd")
        Call New Teachers().DB_AddRec(New Teacher With {.School_No = 1, .Last_Name = "Smith", .First_Name = "Ann"})
        Call New Students().DB_AddRec(New Student With {.Last_Name = "Doe", .First_Name = "John", .Gender = "M",
                                                       .Date_of_Birth = #3/4/2016#, .School_No = 1, .Grade = 3})
    End Sub

End Class
