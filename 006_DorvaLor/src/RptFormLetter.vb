Option Explicit On
Option Strict On

Imports GrapeCity
Imports NAV4_DBAcc
Partial Public Class RptFormLetter
    Private hasReps As Boolean = False
#Region "Load it"
    ''' <summary>
    ''' Created only when the body text has a placeholder; otherwise it stays Nothing and is never
    ''' used.
    ''' </summary>
    Private studs As Students
    Private Sub RptFormLetter_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ShowRecordCount = False

        Dim tc As String = ReportData.BodyText
        Dim lc As Integer = tc.IndexOf("<", 0, StringComparison.InvariantCultureIgnoreCase)
        ' A single placeholder is enough to load the student list, so the scan stops at the first
        ' match.
        Do While lc >= 0
            If tc.Substring(lc).StartsWith("<TodaysDate", StringComparison.InvariantCultureIgnoreCase) OrElse
                tc.Substring(lc).StartsWith("<FullName", StringComparison.InvariantCultureIgnoreCase) _
                OrElse tc.Substring(lc).StartsWith("<DOB", StringComparison.InvariantCultureIgnoreCase) _
                OrElse tc.Substring(lc).StartsWith("<StudentAddress", StringComparison.InvariantCultureIgnoreCase) _
                OrElse tc.Substring(lc).StartsWith("<Student_ID>", StringComparison.InvariantCultureIgnoreCase) _
                OrElse tc.Substring(lc).StartsWith("<ParentPhones", StringComparison.InvariantCultureIgnoreCase) _
                OrElse tc.Substring(lc).StartsWith("<SchoolName", StringComparison.InvariantCultureIgnoreCase) _
                OrElse tc.Substring(lc).StartsWith("<Grade", StringComparison.InvariantCultureIgnoreCase) _
                OrElse tc.Substring(lc).StartsWith("<NurseName", StringComparison.InvariantCultureIgnoreCase) _
                OrElse tc.Substring(lc).StartsWith("<TeacherName", StringComparison.InvariantCultureIgnoreCase) _
                Then
                hasReps = True
                studs = New Students
                Exit Do
            End If
            lc = tc.IndexOf("<", lc + 1, StringComparison.InvariantCultureIgnoreCase)
        Loop
    End Sub
#End Region
#Region "Fill it"
    Private cg, ch As Integer
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Try
            If dr Is Nothing Then Return

            ch += 1

            ' A repeated Student_Key adds no new letter: the heading and letter text are not
            ' refilled and no page break is forced.
            If cg = drInt(dr, "Student_Key") Then
                'another one
                LayoutAction = ActiveReports.LayoutAction.NextRecord
                Detail.NewPage = ActiveReports.SectionReportModel.NewPage.None
            Else
                LayoutAction = ActiveReports.LayoutAction.MoveLayout Or ActiveReports.LayoutAction.NextRecord Or ActiveReports.LayoutAction.PrintSection
                cg = drInt(dr, "Student_Key")
                ' ch counts formatted rows, so only the first student's letter skips the page
                ' break.
                If ch > 1 Then Detail.NewPage = ActiveReports.SectionReportModel.NewPage.Before

                Dim tc As String

                'stud id
                If drStr(dr, "Student_ID").Trim.Length > 0 _
                    Then tc = $" {drStr(dr, "Student_ID").Trim} " _
                    Else tc = New String(" "c, 20)
                ' A blank ID becomes 20 spaces, so the underlined label still shows a line.
                lbl_StudID.Text = tc

                'name
                Dim lc, mc, fc As String
                lc = drStr(dr, "Last_Name").Trim
                fc = drStr(dr, "First_Name").Trim
                mc = drStr(dr, "Middle_Initial").Trim
                tc = Bld_Name(lc, fc, mc)
                lbl_StudName.Text = $" {tc} "

                'grade
                lbl_Grade.Text = $" {Convert_Grade(Calc_Grade(drShrt(dr, "Yr_Started_K")))} "

                'teacher
                lc = drStr(dr, "TLast_Name").Trim
                fc = drStr(dr, "TFirst_Name").Trim
                mc = drStr(dr, "TMiddle_Initial").Trim
                tc = Bld_Name(lc, fc, mc)
                lbl_Teacher.Text = $" {tc} "

                'dob
                Dim ldob As Date = drDat(dr, "Date_of_Birth")
                ' Dates on or before 1/3/1900 print as blank; others print like 7/4/12.
                If ldob > #1/3/1900# _
                    Then tc = ldob.ToString("M/d/yy") _
                    Else tc = ""
                lbl_DOB.Text = tc

                tc = ReportData.BodyText
                If hasReps Then
                    ' With no matching student an empty Student is used, so the placeholders still
                    ' go through ReplaceBookmarks.
                    If studs.Get_Students(cg) > 0 _
                        Then tc = ReplaceBookmarks(tc, studs(0)) _
                        Else tc = ReplaceBookmarks(tc, New Student)
                End If
                Try
                    ' The body text may be plain text; if it is not valid RTF it is shown as text.
                    rtb_Letter.RTF = tc
                Catch ex As Exception
                    rtb_Letter.Text = tc
                End Try
                Do_Events()
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptFormLetter:Detail")
        End Try
    End Sub

#End Region

End Class
