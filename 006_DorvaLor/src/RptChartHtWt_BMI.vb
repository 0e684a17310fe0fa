' Prints one page section per distinct student, each holding a height/weight chart subreport and a
' BMI chart subreport. ReportStart looks for the four chart images and cancels the report if any
' is missing. It also prepares the student filter prefix and an empty key list. DataInitialize
' drains the incoming reader into that list of distinct keys, then swaps in a recordset of that
' many rows so the Detail section runs once per student. Detail_Format filters the shared report
' data to the current student and attaches a fresh pair of subreports to it.
Imports GrapeCity.ActiveReports
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports GrapeCity.ActiveReports.Document.Section
Imports NAV4_DBAcc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptChartHtWt_BMI
    Inherits NABaseRpt

    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents SubRptHtWt As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents SubRptBMI As GrapeCity.ActiveReports.SectionReportModel.SubReport

    ''' <summary>
    ''' Filter prefix built in ReportStart; Detail_Format appends one student key to it for each
    ''' pass.
    ''' </summary>
    Private sqlTxt As String
    ''' <summary>
    ''' Distinct student keys in the order the reader first returned them.
    ''' </summary>
    Private stdList As List(Of Integer)
    Private stdIdx As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptChartHtWt_BMI))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.SubRptHtWt = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.SubRptBMI = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.SubRptHtWt, Me.SubRptBMI})
        Me.Detail.Height = 0.6041667!
        Me.Detail.Name = "Detail"
        '
        'SubRptHtWt
        '
        Me.SubRptHtWt.Border.BottomColor = System.Drawing.Color.Black
        Me.SubRptHtWt.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptHtWt.Border.LeftColor = System.Drawing.Color.Black
        Me.SubRptHtWt.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptHtWt.Border.RightColor = System.Drawing.Color.Black
        Me.SubRptHtWt.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptHtWt.Border.TopColor = System.Drawing.Color.Black
        Me.SubRptHtWt.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptHtWt.CloseBorder = False
        Me.SubRptHtWt.Height = 0.25!
        Me.SubRptHtWt.Left = 0.0625!
        Me.SubRptHtWt.Name = "SubRptHtWt"
        Me.SubRptHtWt.Report = Nothing
        Me.SubRptHtWt.Top = 0.0!
        Me.SubRptHtWt.Width = 7.5!
        '
        'SubRptBMI
        '
        Me.SubRptBMI.Border.BottomColor = System.Drawing.Color.Black
        Me.SubRptBMI.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptBMI.Border.LeftColor = System.Drawing.Color.Black
        Me.SubRptBMI.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptBMI.Border.RightColor = System.Drawing.Color.Black
        Me.SubRptBMI.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptBMI.Border.TopColor = System.Drawing.Color.Black
        Me.SubRptBMI.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptBMI.CloseBorder = False
        Me.SubRptBMI.Height = 0.25!
        Me.SubRptBMI.Left = 0.0625!
        Me.SubRptBMI.Name = "SubRptBMI"
        Me.SubRptBMI.Report = Nothing
        Me.SubRptBMI.Top = 0.3125!
        Me.SubRptBMI.Width = 7.5!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptChartHtWt_BMI
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.375!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.583333!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Runs before DataInitialize, so a cancel here leaves stdList unset; DataInitialize checks
    ''' Cancelled before it uses the list.
    ''' </summary>
    Private Sub RptChartHtWt_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        ' 1 record for each Student

        ShowRecordCount = False

        Dim FullPath As String
        Dim DirPath As String

        ' Only the boys height/weight image decides the folder: the program folder if the image is
        ' there, otherwise its AuxFiles subfolder. The other three images must then sit in that
        ' same folder.
        FullPath = RptStuf.AppPath_pgm & "BoysHtWt.jpg"
        If File.Exists(FullPath) Then
            DirPath = RptStuf.AppPath_pgm
        Else
            DirPath = AddSubDir(RptStuf.AppPath_pgm, "AuxFiles")
            FullPath = DirPath & "BoysHtWt.jpg"
            If Not File.Exists(FullPath) Then
                FullPath = "The file '" & FullPath & "' could not be located." & RptStuf.CRLF
                FullPath = FullPath & "This file is required to display the Ht/Wt data." & RptStuf.CRLF
                FullPath = FullPath & "Please download this chart from the Nurse's Aide website."
                ShowMsg(FullPath, "Error in report Generation")
                ' Cancel, then leave at once, so the missing-file message is shown once and no
                ' later image is checked.
                RptStuf.CancelAR(Me)
                Exit Sub
            End If
        End If

        FullPath = DirPath & "GirlsHtWt.jpg"
        If Not File.Exists(FullPath) Then
            FullPath = "The file '" & FullPath & "' could not be located." & RptStuf.CRLF
            FullPath = FullPath & "This file is required to display the Ht/Wt data." & RptStuf.CRLF
            FullPath = FullPath & "Please download this chart from the Nurse's Aide website."
            ShowMsg(FullPath, "Error in report Generation")
            RptStuf.CancelAR(Me)
            Exit Sub
        End If

        FullPath = DirPath & "BoysBMI.jpg"
        If Not File.Exists(FullPath) Then
            FullPath = "The file '" & FullPath & "' could not be located." & RptStuf.CRLF
            FullPath = FullPath & "This file is required to display the BMI data." & RptStuf.CRLF
            FullPath = FullPath & "Please download this chart from the Nurse's Aide website."
            ShowMsg(FullPath, "Error in report Generation")
            RptStuf.CancelAR(Me)
            Exit Sub
        End If

        FullPath = DirPath & "GirlsBMI.jpg"
        If Not File.Exists(FullPath) Then
            FullPath = "The file '" & FullPath & "' could not be located." & RptStuf.CRLF
            FullPath = FullPath & "This file is required to display the BMI data." & RptStuf.CRLF
            FullPath = FullPath & "Please download this chart from the Nurse's Aide website."
            ShowMsg(FullPath, "Error in report Generation")
            RptStuf.CancelAR(Me)
            Exit Sub
        End If

        sqlTxt = Table_Abbr("Students") & ".Student_Key = "

        stdList = New List(Of Integer)

    End Sub

    ''' <summary>
    ''' Rows for the same student count once: keys 5, 7, 5 give stdList {5, 7} and stdCount 2.
    ''' </summary>
    Private Sub RptChartHtWt_BMI_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        Dim stdKey As Integer
        Dim stdCount As Integer = 0

        Try

            If Cancelled Or dr Is Nothing Then Exit Sub

            Do While dr.Read
                stdKey = GenDB.drInt(dr, "Student_key")
                If Not stdList.Contains(stdKey) Then
                    stdList.Add(stdKey)
                    stdCount += 1
                End If
            Loop

            ' The original reader is closed before dr is replaced by the new recordset below.
            RptStuf.DB_Access.CloseDataReader(dr)

            ReportData.callingForm.Progress = stdCount
            ' This query sets only how many rows arrive, at most stdCount, and so how many Detail
            ' passes run. The Student_Key values it returns are not read; Detail_Format takes keys
            ' from stdList.
            ReportData.RetrieveData(1, "Select top " & stdCount.ToString & " Student_Key from Students (Nolock)")

            dr = ReportData.Recordset

        Catch ex As Exception
            ' Catches errors from reading or re-querying and passes them to the shared handler
            ' with this location label.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptChartHtWt_BMI:DataInitialize")
        End Try

    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        ' Assign each subreport the datasource and UserData

        Try

            ' stdIdx is the index of the next student in stdList and moves on once per Detail pass;
            ' once it passes the end of the list, reading stops.
            If stdList.Count > stdIdx Then

                ' The statement is set on the shared ReportData before each merge below, so both
                ' subreports are built after the filter names the current student, for example the
                ' prefix followed by 42.
                RptStuf.SQL_Stmt_Set(ReportData, sqlTxt & stdList(stdIdx).ToString)

                ' A new subreport instance is created on every pass, so no chart data carries over
                ' from the previous student.
                Dim XsubRpHtWt As New RptChartHtWt
                XsubRpHtWt.UserData = ReportData.KeyName
                XsubRpHtWt.ReportData = New clsIChartHtWt    ' Data is handled by this class for the SubReport
                RptStuf.MergeRptData(XsubRpHtWt.ReportData, ReportData)
                SubRptHtWt.Report = XsubRpHtWt

                Dim XsubRpBMI As New RptChartBMI
                XsubRpBMI.UserData = ReportData.KeyName
                XsubRpBMI.ReportData = New clsIChartBMI
                RptStuf.MergeRptData(XsubRpBMI.ReportData, ReportData)
                SubRptBMI.Report = XsubRpBMI

            Else
                StopReading = True
            End If
            ' The index also moves forward on the pass that sets StopReading, which does no harm
            ' because reading has ended.
            stdIdx += 1

        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptChartHtWt_BMI:Detail")
        End Try

    End Sub

End Class
