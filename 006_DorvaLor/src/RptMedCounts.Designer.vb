<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptMedCounts
    Inherits NABaseRpt

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub


    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader

    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail

    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptMedCounts))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Med = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_CurrentDay = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_CurrentWeek = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_2Weeks = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_CurrentMonth = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_2Months = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_CurrentYear = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Med, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_CurrentDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_CurrentWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_2Weeks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_CurrentMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_2Months, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_CurrentYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lbl_Hdr3})
        Me.PageHeader.Height = 1.177084!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.375!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: left; vertical-align: bottom"
        Me.lbl_Hdr1.Text = "Medication"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 1.4375!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.375!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 1.5!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr2.Text = "Current Day 01/04/08"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 0.9375!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Height = 0.375!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 3.5!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr4.Text = "Two Weeks 12/24/07 -"
        Me.lbl_Hdr4.Top = 0.8125!
        Me.lbl_Hdr4.Width = 0.9375!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.375!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 4.5!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr5.Text = "Current Month 01/01/08 -"
        Me.lbl_Hdr5.Top = 0.8125!
        Me.lbl_Hdr5.Width = 0.9375!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.375!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 5.5!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr6.Text = "Two Months 12/01/07 -"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.9375!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.375!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 6.5!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr7.Text = "08/17/07 - 01/04/08"
        Me.lbl_Hdr7.Top = 0.8125!
        Me.lbl_Hdr7.Width = 0.9375!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Height = 0.375!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 2.5!
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr3.Text = "Current Week 12/31/07 -"
        Me.lbl_Hdr3.Top = 0.8125!
        Me.lbl_Hdr3.Width = 0.9375!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Med, Me.txt_CurrentDay, Me.txt_CurrentWeek, Me.txt_2Weeks, Me.txt_CurrentMonth, Me.txt_2Months, Me.txt_CurrentYear})
        Me.Detail.Height = 0.25!
        Me.Detail.Name = "Detail"
        '
        'txt_Med
        '
        Me.txt_Med.Height = 0.1875!
        Me.txt_Med.Left = 0!
        Me.txt_Med.Name = "txt_Med"
        Me.txt_Med.Style = "text-align: left"
        Me.txt_Med.Text = Nothing
        Me.txt_Med.Top = 0.0625!
        Me.txt_Med.Width = 1.4375!
        '
        'txt_CurrentDay
        '
        Me.txt_CurrentDay.CanGrow = False
        Me.txt_CurrentDay.Height = 0.1875!
        Me.txt_CurrentDay.Left = 1.5!
        Me.txt_CurrentDay.MultiLine = False
        Me.txt_CurrentDay.Name = "txt_CurrentDay"
        Me.txt_CurrentDay.Style = "text-align: right"
        Me.txt_CurrentDay.Text = Nothing
        Me.txt_CurrentDay.Top = 0.0625!
        Me.txt_CurrentDay.Width = 0.9375!
        '
        'txt_CurrentWeek
        '
        Me.txt_CurrentWeek.CanGrow = False
        Me.txt_CurrentWeek.Height = 0.1875!
        Me.txt_CurrentWeek.Left = 2.5!
        Me.txt_CurrentWeek.MultiLine = False
        Me.txt_CurrentWeek.Name = "txt_CurrentWeek"
        Me.txt_CurrentWeek.Style = "text-align: right"
        Me.txt_CurrentWeek.Text = Nothing
        Me.txt_CurrentWeek.Top = 0.0625!
        Me.txt_CurrentWeek.Width = 0.9375!
        '
        'txt_2Weeks
        '
        Me.txt_2Weeks.CanGrow = False
        Me.txt_2Weeks.Height = 0.1875!
        Me.txt_2Weeks.Left = 3.5!
        Me.txt_2Weeks.MultiLine = False
        Me.txt_2Weeks.Name = "txt_2Weeks"
        Me.txt_2Weeks.Style = "text-align: right"
        Me.txt_2Weeks.Text = Nothing
        Me.txt_2Weeks.Top = 0.0625!
        Me.txt_2Weeks.Width = 0.9375!
        '
        'txt_CurrentMonth
        '
        Me.txt_CurrentMonth.CanGrow = False
        Me.txt_CurrentMonth.Height = 0.1875!
        Me.txt_CurrentMonth.Left = 4.5!
        Me.txt_CurrentMonth.MultiLine = False
        Me.txt_CurrentMonth.Name = "txt_CurrentMonth"
        Me.txt_CurrentMonth.Style = "text-align: right"
        Me.txt_CurrentMonth.Text = Nothing
        Me.txt_CurrentMonth.Top = 0.0625!
        Me.txt_CurrentMonth.Width = 0.9375!
        '
        'txt_2Months
        '
        Me.txt_2Months.CanGrow = False
        Me.txt_2Months.Height = 0.1875!
        Me.txt_2Months.Left = 5.5!
        Me.txt_2Months.MultiLine = False
        Me.txt_2Months.Name = "txt_2Months"
        Me.txt_2Months.Style = "text-align: right"
        Me.txt_2Months.Text = Nothing
        Me.txt_2Months.Top = 0.0625!
        Me.txt_2Months.Width = 0.9375!
        '
        'txt_CurrentYear
        '
        Me.txt_CurrentYear.CanGrow = False
        Me.txt_CurrentYear.Height = 0.1875!
        Me.txt_CurrentYear.Left = 6.5!
        Me.txt_CurrentYear.MultiLine = False
        Me.txt_CurrentYear.Name = "txt_CurrentYear"
        Me.txt_CurrentYear.Style = "text-align: right"
        Me.txt_CurrentYear.Text = Nothing
        Me.txt_CurrentYear.Top = 0.0625!
        Me.txt_CurrentYear.Width = 0.9375!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptMedCounts
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.75!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.75!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norm" & _
            "al; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Med, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_CurrentDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_CurrentWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_2Weeks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_CurrentMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_2Months, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_CurrentYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Med As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_CurrentDay As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_CurrentWeek As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_2Weeks As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_CurrentMonth As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_2Months As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_CurrentYear As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
