' Builds a report whose detail section hosts a medication-schedule sub-report sharing the parent's
' report data. ReportStart creates and wires the sub-report; each detail format then stops further
' record reading. Both handlers send exceptions to RptStuf.Err_Hndler with the cancel flag and a
' location label.
#Region "Imports"
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.SectionReportModel
Imports System.Drawing.Printing
Imports NAV4_DBAcc
#End Region

Partial Public Class RptMedsSched
    Inherits NABaseRpt

    ''' <summary>
    ''' Created in ReportStart, which must run before Detail_Format dereferences it.
    ''' </summary>
    Private rpt As RptSubMedsSched
    Private Sub RptMedsSched_ReportStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Try
            rpt = New RptSubMedsSched
            ' The sub-report reads the same data object, so no separate query is needed.
            rpt.ReportData = Me.ReportData
            SubDailyMeds.Report = rpt
            ShowRecordCount = False
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptMedSched:Reportstart")
        End Try
    End Sub


    Private fmtCnt As Integer
    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
        Try
            fmtCnt += 1
            ' fmtCnt counts Detail formats, so the sub-report's Tag is set to "1" only on the first
            ' pass; later formats leave it as is.
            If fmtCnt = 1 Then rpt.Tag = fmtCnt.ToString
            ' Stops the parent pulling more records once the detail formats.
            StopReading = True
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptMedSched:Detail_Format")
        End Try
    End Sub

End Class
