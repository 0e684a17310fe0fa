' Builds one form-letter page per student from a report body text that may hold placeholder tags.
' At report start the body is scanned for any known tag, and if one is found a Students lookup is
' created so that tags can be filled in later. Detail formatting prints one letter for each run of
' rows that share a Student_Key. Repeated rows are skipped, and a new key fills the labels,
' substitutes the tags and breaks the page before every student after the first, so rows are
' expected to be grouped by Student_Key.
Option Explicit On
Option Strict On

Imports GrapeCity
Imports NAV4_DBAcc
Partial Public Class RptFormLetter
    ''' <summary>
    ''' This is set once at report start. When it is False, the body text is loaded unchanged and no
    ''' student lookup is done.
    ''' </summary>
    Private hasReps As Boolean = False
#Region "Load it"
    Private studs As Students
    Private Sub RptFormLetter_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ShowRecordCount = False

        Dim bodyTxt As String = ReportData.BodyText
        ' Each "<" is tested against the known tag prefixes, and one match is enough, so the loop
        ' exits at the first hit. Student_ID alone must match with its closing bracket.
        Dim tagPos As Integer = bodyTxt.IndexOf("<", 0, StringComparison.InvariantCultureIgnoreCase)
        Do While tagPos >= 0
            If bodyTxt.Substring(tagPos).StartsWith("<TodaysDate", StringComparison.InvariantCultureIgnoreCase) OrElse
                bodyTxt.Substring(tagPos).StartsWith("<FullName", StringComparison.InvariantCultureIgnoreCase) _
                OrElse bodyTxt.Substring(tagPos).StartsWith("<DOB", StringComparison.InvariantCultureIgnoreCase) _
                OrElse bodyTxt.Substring(tagPos).StartsWith("<StudentAddress", StringComparison.InvariantCultureIgnoreCase) _
                OrElse bodyTxt.Substring(tagPos).StartsWith("<Student_ID>", StringComparison.InvariantCultureIgnoreCase) _
                OrElse bodyTxt.Substring(tagPos).StartsWith("<ParentPhones", StringComparison.InvariantCultureIgnoreCase) _
                OrElse bodyTxt.Substring(tagPos).StartsWith("<SchoolName", StringComparison.InvariantCultureIgnoreCase) _
                OrElse bodyTxt.Substring(tagPos).StartsWith("<Grade", StringComparison.InvariantCultureIgnoreCase) _
                OrElse bodyTxt.Substring(tagPos).StartsWith("<NurseName", StringComparison.InvariantCultureIgnoreCase) _
                OrElse bodyTxt.Substring(tagPos).StartsWith("<TeacherName", StringComparison.InvariantCultureIgnoreCase) _
                Then
                hasReps = True
                studs = New Students
                Exit Do
            End If
            ' Searching from tagPos + 1 moves past the current "<". IndexOf returns -1 when no
            ' more remain, which ends the loop.
            tagPos = bodyTxt.IndexOf("<", tagPos + 1, StringComparison.InvariantCultureIgnoreCase)
        Loop
    End Sub
#End Region
#Region "Fill it"
    ''' <summary>
    ''' Both start at 0. A row counts as a repeat only when its key equals the previous row's key.
    ''' </summary>
    Private lastStudKey, fmtCnt As Integer
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Try
            If dr Is Nothing Then Return

            fmtCnt += 1

            ' A repeat row moves to the next record without printing the section, so a student
            ' with several rows still gets a single letter.
            If lastStudKey = drInt(dr, "Student_Key") Then
                'another one
                LayoutAction = ActiveReports.LayoutAction.NextRecord
                Detail.NewPage = ActiveReports.SectionReportModel.NewPage.None
            Else
                LayoutAction = ActiveReports.LayoutAction.MoveLayout Or ActiveReports.LayoutAction.NextRecord Or ActiveReports.LayoutAction.PrintSection
                lastStudKey = drInt(dr, "Student_Key")
                ' fmtCnt counts formatted rows, so only the first student's letter skips the page
                ' break.
                If fmtCnt > 1 Then Detail.NewPage = ActiveReports.SectionReportModel.NewPage.Before

                Dim txt As String

                'stud id
                If drStr(dr, "Student_ID").Trim.Length > 0 _
                    Then txt = $" {drStr(dr, "Student_ID").Trim} " _
                    Else txt = New String(" "c, 20)
                lbl_StudID.Text = txt

                'name
                Dim lastName, midInit, firstName As String
                lastName = drStr(dr, "Last_Name").Trim
                firstName = drStr(dr, "First_Name").Trim
                midInit = drStr(dr, "Middle_Initial").Trim
                txt = Bld_Name(lastName, firstName, midInit)
                lbl_StudName.Text = $" {txt} "

                'grade
                lbl_Grade.Text = $" {Convert_Grade(Calc_Grade(drShrt(dr, "Yr_Started_K")))} "

                'teacher
                lastName = drStr(dr, "TLast_Name").Trim
                firstName = drStr(dr, "TFirst_Name").Trim
                midInit = drStr(dr, "TMiddle_Initial").Trim
                txt = Bld_Name(lastName, firstName, midInit)
                lbl_Teacher.Text = $" {txt} "

                'dob
                Dim ldob As Date = drDat(dr, "Date_of_Birth")
                ' Dates on or before the cutoff print blank. For example, a birth date of 5/7/2012
                ' prints as 5/7/12.
                If ldob > #1/3/1900# _
                    Then txt = ldob.ToString("M/d/yy") _
                    Else txt = ""
                lbl_DOB.Text = txt

                txt = ReportData.BodyText
                If hasReps Then
                    ' If no student is returned for the key, an empty Student is used so that the
                    ' tags are still replaced.
                    If studs.Get_Students(lastStudKey) > 0 _
                        Then txt = ReplaceBookmarks(txt, studs(0)) _
                        Else txt = ReplaceBookmarks(txt, New Student)
                End If
                ' If setting the text as RTF throws, the same text is shown as plain text instead.
                Try
                    rtb_Letter.RTF = txt
                Catch ex As Exception
                    rtb_Letter.Text = txt
                End Try
                Do_Events()
            End If
        Catch ex As Exception
            ' Errors are handed to Err_Hndler along with the report's cancel flag rather than
            ' escaping the Format event.
            Err_Hndler(ex, ReportData.UserCancelled, "RptFormLetter:Detail")
        End Try
    End Sub

#End Region

End Class
