' Fills each detail row of an ActiveReports section report from the current data row, dr. When
' ReportData.SubReportNo is 1, Detail_Format prints blank rows with underscored lines until
' CurrentRecord passes 10, then stops reading. Otherwise it prints one row per Student_Key run,
' using lastStudKey across calls, with grade, birth date, student ID and names. Any exception is
' passed to Err_Hndler with ReportData.UserCancelled.
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns
Imports GrapeCity.ActiveReports

Public Class RptScrnScolioForm
    Dim lastStudKey As Integer

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Try
            If dr Is Nothing Then Exit Sub

            If ReportData.SubReportNo = 1 Then
                ' Once more than ten rows have been counted, this row prints in place without
                ' moving the layout and reading stops, which ends the blank form.
                If CurrentRecord > 10 Then
                    LayoutAction = LayoutAction.NextRecord Or LayoutAction.PrintSection
                    StopReading = True : Exit Sub ' Don't change any field values on the next page
                End If

                ' Underscores leave lines to write on by hand, and the ID box is cleared.
                txt_StudentName.Text = "_______________________"
                txt_Grade.Text = "_____"
                txt_Student_ID.Text = ""
                txt_TeacherName.Text = "_______________________"

                LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
                CurrentRecord += 1
                Exit Sub
            End If

            ' Consecutive rows with the same Student_Key neither move the layout nor advance the
            ' record counter, so each student gets one row only when rows arrive grouped by
            ' Student_Key. lastStudKey starts at 0, so a first key of 0 counts as a repeat.
            If lastStudKey = drInt(dr, "Student_Key") Then
                LayoutAction = LayoutAction.NextRecord Or LayoutAction.PrintSection
                ' A repeated student row must not start a new page.
                Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.None
                Exit Sub
            Else
                LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
                CurrentRecord += 1
                lastStudKey = drInt(dr, "Student_Key")
            End If

            Dim s As String
            Dim grd As Integer

            grd = drShrt(dr, "Yr_Started_K")
            ' A Yr_Started_K of 0 leaves the grade blank; otherwise Calc_Grade derives a grade
            ' from it and Convert_Grade turns that into text.
            If grd = 0 Then
                s = ""
            Else
                grd = Calc_Grade(grd)
                s = Convert_Grade(grd)
            End If

            txt_Grade.Text = s

            ' A date before 1/3/1900, such as DateTime.MinValue, prints blank; a real date prints
            ' as, for example, 7/04/09.
            If drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                s = ""
            Else
                s = drDat(dr, "Date_of_Birth").ToString("M/dd/yy")
            End If

            txt_DOB.Text = s

            ' Get student name 
            Dim Lst As String = drStr(dr, "Last_Name").Trim
            Dim Fst As String = drStr(dr, "First_Name").Trim
            Dim Mid As String = drStr(dr, "Middle_Initial").Trim
            s = Bld_Name(Lst, Fst, Mid)

            txt_StudentName.Text = s
            txt_Student_ID.Text = drStr(dr, "Student_ID").Trim

            ' Get teacher name 
            Lst = drStr(dr, "TLast_Name").Trim
            Fst = drStr(dr, "TFirst_Name").Trim
            Mid = drStr(dr, "TMiddle_Initial").Trim
            s = Bld_Name(Lst, Fst, Mid)

            txt_TeacherName.Text = s
        Catch ex As System.Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptScrnScolioForm:Format")
        End Try
    End Sub
End Class
