' Fills each detail row of a screening report from the current record, printing each student once.
' ReportStart runs first and caches the administrator flag and the report's body text.
' Detail_Format then reads dr, skips student keys it has already printed and fills the grade,
' name, gender, teacher and screening fields. Any exception goes to Err_Hndler together with the
' report's cancel flag.
Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns
Imports DDCssLib

Partial Public Class RptScrnMissed
    Dim typ As String
    Dim includeSchl As Boolean

    Private Sub RptScrnMissed_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        includeSchl = NA_Globals.IsAdministrator
        typ = ReportData.BodyText
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Static, so the list keeps its contents between calls. It is never cleared here, so a
        ' student key seen on an earlier row is skipped on every later row.
        Static lstStu As New List(Of Int32)
        Dim stuKey, grd As Int32
        Dim strg, mi, wk1 As String
        Dim StuBDt As Date    'Student's BirthDate

        Try
            If dr Is Nothing Then
                Exit Sub
            End If

            stuKey = drInt(dr, "Student_Key")
            If lstStu.Contains(stuKey) Then
                ' NextRecord alone moves to the next record without printing this section.
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                Exit Sub
            Else
                lstStu.Add(stuKey)
            End If
            Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

            CurrentRecord += 1

            'Grade
            grd = drShrt(dr, "Yr_Started_K")
            ' A start year of zero becomes -9, which bypasses Calc_Grade and goes straight to
            ' Convert_Grade.
            If grd = 0 Then
                grd = -9
            Else
                grd = Calc_Grade(grd)
            End If
            ' Administrators get the school number in front of the grade, so grade 5 at school 12
            ' shows as "12:5". Grades outside 1 to 12 still go through Convert_Grade.
            If includeSchl Then
                If grd < 1 OrElse grd > 12 Then
                    strg = Convert_Grade(grd)
                Else
                    strg = grd.ToString
                End If
                strg = drShrt(dr, "School_No").ToString & ":" & strg
            Else
                strg = Convert_Grade(grd)
            End If
            txt_Grade.Text = strg

            'StudentName
            wk1 = drStr(dr, "Last_Name").Trim
            strg = drStr(dr, "First_Name").Trim
            mi = drStr(dr, "Middle_Initial").Trim
            strg = Bld_Name(wk1, strg, mi)
            'add Id
            mi = drStr(dr, "Student_ID", "").Trim
            StuBDt = drDat(dr, "Date_of_Birth", #1/1/1900#)
            ' Any birth date up to 1/3/1900, including the 1/1/1900 default, is treated as
            ' missing.
            If mi.Length > 0 AndAlso StuBDt > #1/3/1900# Then
                strg &= CRLF & mi & ", " & StuBDt.ToString("M/d/yy")
            ElseIf mi.Length > 0 Then
                strg &= CRLF & mi
            ElseIf StuBDt > #1/3/1900# Then
                strg &= CRLF & StuBDt.ToString("M/d/yy")
            End If
            'add age
            If ReportData.SubReportNo = 2 AndAlso StuBDt > #1/3/1900# Then
                ' Integer division drops the remainder, so a Calc_Age result of 100 shows as
                ' "8yo".
                strg &= " (" & (Calc_Age(StuBDt) \ 12).ToString & "yo)"
            End If

            'assign val to report-field
            txt_StudentName.Text = strg

            'Gender
            txt_Gender.Text = drStr(dr, "Gender")

            'Teacher
            wk1 = drStr(dr, "TLast_Name").Trim
            strg = drStr(dr, "TFirst_Name").Trim
            mi = drStr(dr, "TMiddle_Initial").Trim
            strg = Bld_Name(wk1, strg, mi)

            'assign val to report-field
            txt_TeacherName.Text = strg


            'Type of Missing Screening
            txt_Screening.Text = typ

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptScrnMissed:Format")
        End Try
    End Sub

End Class
