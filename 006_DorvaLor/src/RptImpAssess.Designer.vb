Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports NAV4_DBAcc
	
Partial Public Class RptImpAssess
	Inherits NABaseRpt

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImpAssess))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.VisionDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudID = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudName = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_DOB = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Gender = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GeneralInfo = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.EyeExam = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Dtl6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Grade = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.AttenRes = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.76!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.VisionDtl, Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_Dtl4, Me.lbl_Dtl5, Me.lbl_StudID, Me.lbl_StudName, Me.lbl_DOB, Me.lbl_Gender, Me.GeneralInfo, Me.EyeExam, Me.lbl_Dtl6, Me.lbl_Grade, Me.AttenRes, Me.Line1})
        Me.Detail.Height = 1.359873!
        Me.Detail.Name = "Detail"
        '
        'VisionDtl
        '
        Me.VisionDtl.CloseBorder = False
        Me.VisionDtl.Height = 0.188!
        Me.VisionDtl.Left = 0.0!
        Me.VisionDtl.Name = "VisionDtl"
        Me.VisionDtl.Report = Nothing
        Me.VisionDtl.Top = 1.973956!
        Me.VisionDtl.Width = 7.5!
        '
        'lbl_Dtl1
        '
        Me.lbl_Dtl1.Height = 0.1875!
        Me.lbl_Dtl1.HyperLink = Nothing
        Me.lbl_Dtl1.Left = 0.0625!
        Me.lbl_Dtl1.MultiLine = False
        Me.lbl_Dtl1.Name = "lbl_Dtl1"
        Me.lbl_Dtl1.Style = "text-align: right"
        Me.lbl_Dtl1.Text = "Student ID:"
        Me.lbl_Dtl1.Top = 0.3279999!
        Me.lbl_Dtl1.Width = 1.125!
        '
        'lbl_Dtl2
        '
        Me.lbl_Dtl2.Height = 0.1875!
        Me.lbl_Dtl2.HyperLink = Nothing
        Me.lbl_Dtl2.Left = 0.0625!
        Me.lbl_Dtl2.MultiLine = False
        Me.lbl_Dtl2.Name = "lbl_Dtl2"
        Me.lbl_Dtl2.Style = "text-align: right"
        Me.lbl_Dtl2.Text = "Student Name:"
        Me.lbl_Dtl2.Top = 0.07799995!
        Me.lbl_Dtl2.Width = 1.125!
        '
        'lbl_Dtl4
        '
        Me.lbl_Dtl4.Height = 0.1875!
        Me.lbl_Dtl4.HyperLink = Nothing
        Me.lbl_Dtl4.Left = 4.5!
        Me.lbl_Dtl4.MultiLine = False
        Me.lbl_Dtl4.Name = "lbl_Dtl4"
        Me.lbl_Dtl4.Style = "text-align: right"
        Me.lbl_Dtl4.Text = "Date of Birth:"
        Me.lbl_Dtl4.Top = 0.07799995!
        Me.lbl_Dtl4.Width = 1.125!
        '
        'lbl_Dtl5
        '
        Me.lbl_Dtl5.Height = 0.1875!
        Me.lbl_Dtl5.HyperLink = Nothing
        Me.lbl_Dtl5.Left = 4.5!
        Me.lbl_Dtl5.MultiLine = False
        Me.lbl_Dtl5.Name = "lbl_Dtl5"
        Me.lbl_Dtl5.Style = "text-align: right"
        Me.lbl_Dtl5.Text = "Gender:"
        Me.lbl_Dtl5.Top = 0.3279999!
        Me.lbl_Dtl5.Width = 1.125!
        '
        'lbl_StudID
        '
        Me.lbl_StudID.Height = 0.1875!
        Me.lbl_StudID.HyperLink = Nothing
        Me.lbl_StudID.Left = 1.25!
        Me.lbl_StudID.MultiLine = False
        Me.lbl_StudID.Name = "lbl_StudID"
        Me.lbl_StudID.Style = "text-decoration: underline"
        Me.lbl_StudID.Text = Nothing
        Me.lbl_StudID.Top = 0.3279999!
        Me.lbl_StudID.Width = 1.125!
        '
        'lbl_StudName
        '
        Me.lbl_StudName.Height = 0.1875!
        Me.lbl_StudName.HyperLink = Nothing
        Me.lbl_StudName.Left = 1.25!
        Me.lbl_StudName.Name = "lbl_StudName"
        Me.lbl_StudName.Style = "font-weight: bold; text-decoration: underline"
        Me.lbl_StudName.Text = Nothing
        Me.lbl_StudName.Top = 0.07799995!
        Me.lbl_StudName.Width = 2.75!
        '
        'lbl_DOB
        '
        Me.lbl_DOB.Height = 0.1875!
        Me.lbl_DOB.HyperLink = Nothing
        Me.lbl_DOB.Left = 5.6875!
        Me.lbl_DOB.MultiLine = False
        Me.lbl_DOB.Name = "lbl_DOB"
        Me.lbl_DOB.Style = "text-decoration: underline"
        Me.lbl_DOB.Text = Nothing
        Me.lbl_DOB.Top = 0.07799995!
        Me.lbl_DOB.Width = 0.75!
        '
        'lbl_Gender
        '
        Me.lbl_Gender.Height = 0.1875!
        Me.lbl_Gender.HyperLink = Nothing
        Me.lbl_Gender.Left = 5.6875!
        Me.lbl_Gender.MultiLine = False
        Me.lbl_Gender.Name = "lbl_Gender"
        Me.lbl_Gender.Style = "text-decoration: underline"
        Me.lbl_Gender.Text = Nothing
        Me.lbl_Gender.Top = 0.3279999!
        Me.lbl_Gender.Width = 0.75!
        '
        'GeneralInfo
        '
        Me.GeneralInfo.CloseBorder = False
        Me.GeneralInfo.Height = 0.1875!
        Me.GeneralInfo.Left = 0.06200001!
        Me.GeneralInfo.Name = "GeneralInfo"
        Me.GeneralInfo.Report = Nothing
        Me.GeneralInfo.Top = 0.6300001!
        Me.GeneralInfo.Width = 7.3755!
        '
        'EyeExam
        '
        Me.EyeExam.CloseBorder = False
        Me.EyeExam.Height = 0.1875!
        Me.EyeExam.Left = 0.06200001!
        Me.EyeExam.Name = "EyeExam"
        Me.EyeExam.Report = Nothing
        Me.EyeExam.Top = 0.89!
        Me.EyeExam.Width = 7.3755!
        '
        'lbl_Dtl6
        '
        Me.lbl_Dtl6.Height = 0.1875!
        Me.lbl_Dtl6.HyperLink = Nothing
        Me.lbl_Dtl6.Left = 2.6875!
        Me.lbl_Dtl6.MultiLine = False
        Me.lbl_Dtl6.Name = "lbl_Dtl6"
        Me.lbl_Dtl6.Style = "text-align: right"
        Me.lbl_Dtl6.Text = "Grade:"
        Me.lbl_Dtl6.Top = 0.3279999!
        Me.lbl_Dtl6.Width = 0.75!
        '
        'lbl_Grade
        '
        Me.lbl_Grade.Height = 0.1875!
        Me.lbl_Grade.HyperLink = Nothing
        Me.lbl_Grade.Left = 3.5!
        Me.lbl_Grade.MultiLine = False
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "text-decoration: underline"
        Me.lbl_Grade.Text = Nothing
        Me.lbl_Grade.Top = 0.3279999!
        Me.lbl_Grade.Width = 0.5!
        '
        'AttenRes
        '
        Me.AttenRes.CloseBorder = False
        Me.AttenRes.Height = 0.1875!
        Me.AttenRes.Left = 0.06200001!
        Me.AttenRes.Name = "AttenRes"
        Me.AttenRes.Report = Nothing
        Me.AttenRes.Top = 1.151!
        Me.AttenRes.Width = 7.3755!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.062!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.573!
        Me.Line1.Width = 7.375!
        Me.Line1.X1 = 0.062!
        Me.Line1.X2 = 7.437!
        Me.Line1.Y1 = 0.573!
        Me.Line1.Y2 = 0.573!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.354!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptImpAssess
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    '= = = = = = = = = = = = = = = = = = = = = = = 

    Private WithEvents VisionDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Private WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Dtl4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Dtl5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_StudID As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_StudName As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_DOB As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Gender As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents GeneralInfo As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Private WithEvents EyeExam As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Private WithEvents lbl_Dtl6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Grade As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents AttenRes As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Private WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
End Class
