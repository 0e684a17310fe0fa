Imports NAV4_DBAcc
Imports Xunit

''' <summary>The change log (TablesUpdated) as the program fills it: the nurse's initials come from the login.</summary>
<Collection("Database")>
Public Class DataJobsChangeLogTests

    <Fact>
    Public Sub An_added_student_is_logged_with_the_initials_of_the_nurse_who_logged_in()
        Dim db As Acc_DB = DataJobsDb.Join()
        ' The program's start sets no initials on the change log itself; the login sets the nurse's.
        Acc_DB.Share_TblsUpdated.Initials = ""
        Acc_DB.Share_Globals.NursesInitials = "CD"
        Dim studs As New Students
        Dim kid As New Student With {.Last_Name = "Poe", .First_Name = "Pia", .Gender = "F", .Student_Key = studs.Get_Next_Key()}
        studs.DB_AddRec(kid)
        Assert.Equal(1, DataJobsDb.Rows(db, "TablesUpdated", "Student_Key = " & kid.Student_Key & " And Initials = 'CD'"))
    End Sub

End Class
