' Prints one block per student from the data rows and attaches a subreport for that student. At
' report start the layout is set from the sub-report number: 10 shows the Medicaid column, and any
' other value hides it and moves the subreport up. Each detail format skips rows whose Student_Key
' matches the previous row, so rows must arrive grouped by student. For a new student it fills the
' header labels and chooses a Medicaid, medication-summary or procedure-summary subreport,
' filtered by the Student_Key value.
Option Compare Text
Imports NAV4_DBAcc

Public Class RptMedsLst
    ''' <summary>
    ''' Cached from ReportData.SubReportNo at start so Detail_Format can pick labels and subreport
    ''' type.
    ''' </summary>
    Private rptNo As Integer

    Private Sub RptMedsLst_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Me.ShowRecordCount = False

        RptStuf.rpt_meds = New MedGenerals

        rptNo = ReportData.SubReportNo

        If rptNo = 10 Then  'Medicaid
            Me.lbl_Dtl5.Text = "Medicaid #:"
        Else
            Me.Lin_Medicaid.Visible = False
            Me.lbl_Medicaid_Hdr.Visible = False
            ' With the Medicaid header hidden, the subreport moves up and the detail shrinks so no
            ' empty band is left.
            Me.RptSubMeds.Location = New PointF(0.063, 0.5)
            Me.Detail.Height = 0.708
        End If
    End Sub

    Private fmtCnt As Integer
    Private lastStudKey As Integer

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        Try
            If dr Is Nothing Then Exit Sub

            fmtCnt += 1
            ' A repeated student consumes the row without MoveLayout and with no subreport, so
            ' consecutive rows for one student print as a single block.
            If lastStudKey = drInt(dr, "Student_Key") Then
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                Me.Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.None
                RptSubMeds.Report = Nothing
                Exit Sub
            End If


            'start of new client...
            lastStudKey = drInt(dr, "Student_Key")
            Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
            ' Placed after the repeat check, so the flat file gets one write per student.
            If ReportData.createFlatFile Then WriteFlatFile()


            '****  NORMAL DETAIL PROCESSING **************************************************

            Dim s As String
            Dim txt As String

            txt = drStr(dr, "Student_ID").Trim
            ' An empty ID becomes 20 blanks, keeping the label the same width.
            If txt.Length > 0 Then txt = " " & txt & " " Else txt = New String(" "c, 20)
            lbl_StudID.Text = txt

            s = drStr(dr, "Last_Name").Trim
            txt = drStr(dr, "First_Name").Trim
            Dim m As String = drStr(dr, "Middle_Initial").Trim
            txt = Bld_Name(s, txt, m)
            lbl_StudName.Text = txt


            Dim dt As DateTime = drDat(dr, "Date_of_Birth")
            ' Dates before 1/3/1900 count as missing and print as 12 blanks.
            If dt < #1/3/1900# Then
                txt = New String(" "c, 12)
            Else
                txt = " " & dt.ToString("M/dd/yy") & " "
            End If
            lbl_DOB.Text = txt

            If rptNo = 10 Then

                ' The gender label shows the Medicaid number here; a blank number becomes an
                ' underline to fill in by hand.
                s = drStr(dr, "Medicaid_No").Trim.ToUpper
                If s.Trim.Length = 0 Then s = "________________"
                lbl_Gender.Text = s

                Dim sr As New RptMedicaidLstVeltazo
                sr.ReportData = MergeRptData(New clsIMedicaidListVeltazo, Me.ReportData)
                ' This filter uses only the key, e.g. "Student_Key = 42"; BodyText is not added.
                s = "Student_Key = " & lastStudKey.ToString
                sr.Tag = s
                RptSubMeds.Report = sr
            Else

                Select Case drStr(dr, "Gender").Trim.ToUpper
                    Case "M"
                        txt = " Male "
                    Case "F"
                        txt = " Female "
                    Case Else
                        txt = New String(" "c, 12)
                End Select
                lbl_Gender.Text = txt


                'notice that MedGenerals REQUIRE Student_Key <> 0
                'so they are always selected to the student level of detail
                s = "Student_Key = " & lastStudKey.ToString
                ' With key 42 and BodyText "X", the filter becomes "Student_Key = 42 And (X)".
                If Me.ReportData.BodyText.Trim.Length > 0 Then
                    s &= " And (" & Me.ReportData.BodyText & ")"
                End If

                ' Values below 5 use the medication summary; other values use the procedure
                ' summary.
                If rptNo < 5 Then
                    Dim srs As New RptSubMedsLstSumry
                    srs.ReportType = rptNo
                    srs.Tag = s

                    RptSubMeds.Report = srs
                Else
                    Dim srs As New RptSubProcsLstSumry
                    srs.ReportType = rptNo
                    srs.Tag = s

                    RptSubMeds.Report = srs
                End If

            End If

        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptMedsLst:Detail")
        End Try
    End Sub
End Class
