' Formats one detail section per data row for a per-student report, with a new page for each new
' student. Consecutive rows with the same Student_Key reuse the header and subreports already
' built. A row with a new key fills the ID, name, grade, birth date and gender labels. It then
' builds a Student_Key/Visit_No/Revision_No filter and attaches three freshly created subreports,
' each tagged with that filter. Option Compare Text makes the string comparisons here
' case-insensitive.
Option Compare Text
Imports NAV4_DBAcc
Partial Public Class RptImpAssess
    Inherits NABaseRpt

#Region " ActiveReports Designer generated code"

    Public Sub New()
        MyBase.New()

        'This call is required by the ActiveReports Designer.
        InitializeComponent()

    End Sub

    'This method is required by the ActiveReports Designer
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' Key of the student whose header and subreports were last built; the Student_Key comparison
    ''' below uses it to tell when a new student starts.
    ''' </summary>
    Dim CurStudKey As Integer
    ''' <summary>
    ''' Count of students started so far; while it is zero, the first student gets no page break.
    ''' </summary>
    Dim StudCtr As Integer

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim tfld As String = ""
        Dim mid As String = ""
        Try
            If dr Is Nothing Then Return

            ' Only adjacent rows are grouped, so a student whose rows are not consecutive gets a
            ' fresh header and page each time.
            If CurStudKey = GenDB.drInt(dr, "Student_Key") Then ' We've already done this student
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
                Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.None
            Else ' this does not have our header info
                If (StudCtr > 0) Then
                    Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.Before ' Place each student on a new page
                End If
                StudCtr += 1

                ' Student ID
                tfld = GenDB.drStr(dr, "Student_ID")
                ' A blank or all-space ID becomes 20 spaces, so the label keeps a visible width.
                If (tfld.Trim.Length > 0) Then
                    tfld = " " & tfld.Trim() & " "
                Else
                    tfld = Space(20)
                End If
                lbl_StudID.Text = tfld

                ' Name
                tfld = GenDB.drStr(dr, "Last_Name")
                Dim fst As String = GenDB.drStr(dr, "First_Name")
                mid = GenDB.drStr(dr, "Middle_Initial")
                tfld = SharedFns.Bld_Name(tfld, fst, mid)
                lbl_StudName.Text = " " & tfld & " "

                ' Grade
                Dim GradeNo As Integer
                GradeNo = GenDB.drShrt(dr, "Yr_Started_K")
                ' A zero year means no grade is shown; otherwise the year goes through Calc_Grade
                ' and then Convert_Grade.
                If GradeNo = 0 Then
                    tfld = ""
                Else
                    GradeNo = SharedFns.Calc_Grade(GradeNo)
                    tfld = " " & SharedFns.Convert_Grade(GradeNo) & " "
                End If
                lbl_Grade.Text = tfld

                ' Date of Birth
                If GenDB.drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                    tfld = Space(12)
                Else
                    tfld = " " & GenDB.drDat(dr, "Date_of_Birth").ToString("M/dd/yy")
                End If
                lbl_DOB.Text = tfld

                ' Gender
                Dim Gndr As String = GenDB.drStr(dr, "Gender")
                ' Any code other than M or F, including blank, leaves 12 spaces.
                If Gndr = "M" OrElse Gndr = "m" Then
                    tfld = " Male "
                ElseIf Gndr = "F" OrElse Gndr = "f" Then
                    tfld = " Female "
                Else
                    tfld = Space(12)
                End If
                lbl_Gender.Text = tfld

                CurStudKey = GenDB.drInt(dr, "Student_Key")
                ' Builds a filter such as "Student_Key = 42 And Visit_No = 1 And Revision_No = 0",
                ' which each subreport receives through its Tag.
                tfld = "Student_Key = " & CurStudKey.ToString
                tfld &= " And Visit_No = " & CStr(GenDB.drShrt(dr, "Visit_No"))
                tfld &= " And Revision_No = " & CStr(GenDB.drShrt(dr, "Revision_No"))

                ' This has to be done BEFORE running the report
                Dim rpt As New RptImpAss_Gen
                ' Each subreport gets its own merged copy of the report data.
                rpt.ReportData = RptStuf.MergeRptData(New clsIScreenings, ReportData)
                GeneralInfo.Report = rpt
                rpt.Tag = tfld

                Dim rpt2 As New RptImpAss_Eyes
                rpt2.ReportData = RptStuf.MergeRptData(New clsIScreenings, ReportData)
                EyeExam.Report = rpt2
                rpt2.Tag = tfld

                Dim rpt3 As New RptImpAss_AttRes
                rpt3.ReportData = RptStuf.MergeRptData(New clsIScreenings, ReportData)
                AttenRes.Report = rpt3
                rpt3.Tag = tfld

                If RptStuf.naTrace Then
                    RptStuf.Logit.LogMulti("RptImpAssess.Format: General Info data for student " & CurStudKey.ToString)
                End If
            End If
            ' Every non-empty row ends here, moving the layout, advancing to the next record and
            ' printing the section.
            LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection ' Many detail lines on a page
            If ReportData.createFlatFile Then WriteFlatFile() ' FlatFile stuff

        Catch ex As Exception
            ' Any exception goes to the shared handler along with the user-cancel flag.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptImpAssess:Detail_Format")
        End Try
    End Sub
End Class
