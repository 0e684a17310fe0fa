' Produces a one-pass immunization summary for the "OR" requirements. Before data binding, it
' loads the requirements from a file, takes a school filter from the report's SQL, and calls
' CollectData to fill the shared RptData values and adjEnrollment. ReportStart prints the as-of
' date. Detail_Format then writes the collected counts and percentages into the text boxes once
' and sets StopReading, so no further detail rows follow. If the requirements file is missing, the
' report is cancelled before any data is retrieved.
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc
Imports System.IO

Partial Public Class RptOregon_SecH
    Inherits NABaseRpt

    ''' <summary>
    ''' Label20 receives the as-of date in ReportStart, and the txt_ boxes declared here are filled
    ''' only in Detail_Format.
    ''' </summary>
    Private WithEvents Label11 As SectionReportModel.Label
    Private WithEvents Label12 As SectionReportModel.Label
    Private WithEvents Label13 As SectionReportModel.Label
    Private WithEvents Label14 As SectionReportModel.Label
    Private WithEvents Label15 As SectionReportModel.Label
    Private WithEvents Label16 As SectionReportModel.Label
    Private WithEvents Label17 As SectionReportModel.Label
    Private WithEvents Label18 As SectionReportModel.Label
    Private WithEvents txt_PercentVacc_DTP As SectionReportModel.TextBox
    Private WithEvents txt_PercentVacc_Polio As SectionReportModel.TextBox
    Private WithEvents txt_PercentVacc_Varicella As SectionReportModel.TextBox
    Private WithEvents txt_PercentVacc_Measles As SectionReportModel.TextBox
    Private WithEvents txt_PercentVacc_Mumps As SectionReportModel.TextBox
    Private WithEvents txt_PercentVacc_Rubella As SectionReportModel.TextBox
    Private WithEvents txt_PercentVacc_HepB As SectionReportModel.TextBox
    Private WithEvents txt_PercentVacc_HepA As SectionReportModel.TextBox
    Private WithEvents txt_PercentVacc_All As SectionReportModel.TextBox
    Private WithEvents txt_AdjEnrollment2 As SectionReportModel.TextBox
    Private WithEvents txt_PercentNoImm As SectionReportModel.TextBox
    Private WithEvents txt_PercentMedical As SectionReportModel.TextBox
    Private WithEvents txt_NotCounted As SectionReportModel.TextBox
    Private WithEvents txt_MissingAllVaccs As SectionReportModel.TextBox
    Private WithEvents txt_MissingHepA As SectionReportModel.TextBox
    Private WithEvents txt_MissingHepB As SectionReportModel.TextBox
    Private WithEvents txt_MissingRubella As SectionReportModel.TextBox
    Private WithEvents txt_MissingMumps As SectionReportModel.TextBox
    Private WithEvents txt_MissingMeasles As SectionReportModel.TextBox
    Private WithEvents txt_MissingVaricella As SectionReportModel.TextBox
    Private WithEvents txt_MissingPolio As SectionReportModel.TextBox
    Private WithEvents txt_MissingDTP As SectionReportModel.TextBox
    Private WithEvents Label19 As SectionReportModel.Label
    Private WithEvents Label20 As SectionReportModel.Label

    ''' <summary>
    ''' Reads and writes the asofDate field; set it before the report runs, because ReportStart
    ''' formats it into Label20 as a short date.
    ''' </summary>
    Public Property As_of_Date As Date
        Get
            Return asofDate
        End Get
        Set(value As Date)
            asofDate = value
        End Set
    End Property

    ''' <summary>
    ''' Runs before binding, and the order matters: the requirements object is loaded first, then
    ''' the school filter and counters are set, and only then does CollectData run, followed by the
    ''' recordset retrieval.
    ''' </summary>
    Private Sub RptOregon_SecH_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize

        Try

            '----------------------------------------------------------
            '   Instantiate a New Immunization Requirements Object
            '----------------------------------------------------------
            ImmReqs = New ImmRex
            ' When the file is absent, rqFN is reused to build the message text, CancelAR stops
            ' the report, and Exit Sub skips every data step below.
            Dim rqFN As String = Get_ImmReqs_FN("OR")
            If Not File.Exists(rqFN) Then
                rqFN = "Could not locate file:" & CRLF & CRLF & rqFN
                rqFN &= CRLF & CRLF & "which is required to run this report."
                rqFN &= "This file may be downloaded from the vendor-downloads.example website."
                ShowMsg(rqFN, "File Missing")
                CancelAR(Me)
                Exit Sub
            End If
            ImmReqs.FromFile(rqFN)

            ' Pulls the School_No condition out of the report's SQL; when none is found, the
            ' filter falls back to every school except number 999.
            schlClause = ParseSQLNumericClause("School_No", SQL_Stmt_Get(Me.ReportData))
            If schlClause.Length = 0 Then
                schlClause = "School_No <> 999"
            Else
                schlClause = schlClause
            End If

            grds = New List(Of Int16)

            ' Both totals are set to zero just before CollectData runs, so its results start from
            ' a clean count.
            adjEnrollment = 0
            noRecs = 0
            CollectData()

            ' The recordset is fetched only after the SQL info is updated and is kept in dr.
            UpdateSQLInfo()
            ReportData.RetrieveData(1)
            dr = ReportData.Recordset
        Catch ex As Exception
            ' Any failure here, including one raised inside CollectData, goes to Err_Hndler with
            ' the user-cancel flag and this handler's name as the location.
            Err_Hndler(ex, ReportData.UserCancelled, Me.Name & ":DataInitialize")
        End Try
    End Sub

    Private Sub RptOregon_SecH_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Hides the record count because the detail band shows one summary rather than one row per
        ' record.
        ShowRecordCount = False
        Label20.Text = As_of_Date.ToString("d")
    End Sub


    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' A Static local keeps its value across Format events on this report object, so only the
        ' first call fills the boxes and any later call just sets StopReading.
        Static i As Int32 = 0

        Try
            If i >= 1 Then
                StopReading = True
            Else

                ' RptData indexes 0 to 20 are printed as whole counts with thousands separators,
                ' so 1234 shows as "1,234".
                txt_Studs_K_7_HepA.Text = RptData(0).ToString("###,##0")
                txt_StudsWithAll.Text = RptData(1).ToString("###,##0")
                txt_MedExempts.Text = RptData(2).ToString("###,##0")
                txt_NonMedExempts.Text = RptData(3).ToString("###,##0")
                txt_NonMed_Module.Text = RptData(4).ToString("###,##0")
                txt_NonMed_HCP.Text = RptData(5).ToString("###,##0")
                txt_AllNonMedExempts.Text = RptData(6).ToString("###,##0")

                txt_AllReq_DTP.Text = RptData(7).ToString("###,##0")
                txt_AllReq_Polio.Text = RptData(8).ToString("###,##0")
                txt_AllReq_Varicella.Text = RptData(9).ToString("###,##0")
                txt_AllReq_MMR.Text = RptData(10).ToString("###,##0")
                txt_AllReq_Measles.Text = RptData(11).ToString("###,##0")
                txt_AllReq_HepB.Text = RptData(12).ToString("###,##0")

                txt_NonMedEx_DTP.Text = RptData(13).ToString("###,##0")
                txt_NonMedEx_Polio.Text = RptData(14).ToString("###,##0")
                txt_NonMedEx_Varicella.Text = RptData(15).ToString("###,##0")
                txt_NonMedEx_Measles.Text = RptData(16).ToString("###,##0")
                txt_NonMedEx_Mumps.Text = RptData(17).ToString("###,##0")
                txt_NonMedEx_Rubella.Text = RptData(18).ToString("###,##0")
                txt_NonMedEx_HepB.Text = RptData(19).ToString("###,##0")
                txt_NonMedEx_HepA.Text = RptData(20).ToString("###,##0")

                ' Indexes 21 to 29 and 30 to 40 hold percentages in tenths; multiplying by 0.1 and
                ' keeping one decimal place shows 953 as "95.3".
                txt_PercentVacc_DTP.Text = (RptData(21) * 0.1).ToString("###,##0.0")
                txt_PercentVacc_Polio.Text = (RptData(22) * 0.1).ToString("###,##0.0")
                txt_PercentVacc_Varicella.Text = (RptData(23) * 0.1).ToString("###,##0.0")
                txt_PercentVacc_Measles.Text = (RptData(24) * 0.1).ToString("###,##0.0")
                txt_PercentVacc_Mumps.Text = (RptData(25) * 0.1).ToString("###,##0.0")
                txt_PercentVacc_Rubella.Text = (RptData(26) * 0.1).ToString("###,##0.0")
                txt_PercentVacc_HepB.Text = (RptData(27) * 0.1).ToString("###,##0.0")
                txt_PercentVacc_HepA.Text = (RptData(28) * 0.1).ToString("###,##0.0")
                txt_PercentVacc_All.Text = (RptData(29) * 0.1).ToString("###,##0.0")

                ' adjEnrollment is printed as a whole count, and the not-counted box is always the
                ' fixed text "0".
                txt_AdjEnrollment2.Text = adjEnrollment.ToString("###,##0")
                txt_PercentNoImm.Text = (RptData(30) * 0.1).ToString("###,##0.0")
                txt_PercentMedical.Text = (RptData(31) * 0.1).ToString("###,##0.0")
                txt_NotCounted.Text = "0"

                ' The missing-vaccine percentages use the same tenths scaling, with index 40 as
                ' the combined figure for all vaccines.
                txt_MissingDTP.Text = (RptData(32) * 0.1).ToString("###,##0.0")
                txt_MissingPolio.Text = (RptData(33) * 0.1).ToString("###,##0.0")
                txt_MissingVaricella.Text = (RptData(34) * 0.1).ToString("###,##0.0")
                txt_MissingMeasles.Text = (RptData(35) * 0.1).ToString("###,##0.0")
                txt_MissingMumps.Text = (RptData(36) * 0.1).ToString("###,##0.0")
                txt_MissingRubella.Text = (RptData(37) * 0.1).ToString("###,##0.0")
                txt_MissingHepB.Text = (RptData(38) * 0.1).ToString("###,##0.0")
                txt_MissingHepA.Text = (RptData(39) * 0.1).ToString("###,##0.0")
                txt_MissingAllVaccs.Text = (RptData(40) * 0.1).ToString("###,##0.0")

            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptOregon_SecH:Detail_Format")
        Finally
            ' Finally runs on success and on error, so the counter advances and reading stops
            ' after the first detail pass even if formatting threw.
            i += 1
            StopReading = True
        End Try

    End Sub


End Class
