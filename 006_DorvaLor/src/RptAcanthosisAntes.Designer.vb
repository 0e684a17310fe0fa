<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptAcanthosisAntes
    Inherits NABaseRpt

    Private ARcomponents As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptAcanthosisAntes))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_IDNumber = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_DOB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Ethnicity = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Weight = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Height = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_HasAN = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BP1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BP2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Physician = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Treatment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GrpHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_Grp0 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Grp1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TotalInGrade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TotalWithAN = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Hdr0 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.GrpFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.txt_IDNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ethnicity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Weight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Height, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_HasAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BP1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BP2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Physician, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Treatment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grp0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TotalInGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TotalWithAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7916667!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_IDNumber, Me.txt_DOB, Me.txt_Gender, Me.txt_Ethnicity, Me.txt_Weight, Me.txt_Height, Me.txt_HasAN, Me.txt_BP1, Me.txt_BP2, Me.txt_Physician, Me.txt_Treatment})
        Me.Detail.Height = 0.27!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txt_IDNumber
        '
        Me.txt_IDNumber.DataField = "Student_Key"
        Me.txt_IDNumber.Height = 0.1875!
        Me.txt_IDNumber.Left = 0.063!
        Me.txt_IDNumber.Name = "txt_IDNumber"
        Me.txt_IDNumber.Style = "ddo-char-set: 0"
        Me.txt_IDNumber.Text = Nothing
        Me.txt_IDNumber.Top = 0.05!
        Me.txt_IDNumber.Width = 1.5625!
        '
        'txt_DOB
        '
        Me.txt_DOB.CanGrow = False
        Me.txt_DOB.DataField = "Date_of_Birth"
        Me.txt_DOB.Height = 0.1875!
        Me.txt_DOB.Left = 1.688!
        Me.txt_DOB.MultiLine = False
        Me.txt_DOB.Name = "txt_DOB"
        Me.txt_DOB.OutputFormat = resources.GetString("txt_DOB.OutputFormat")
        Me.txt_DOB.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_DOB.Text = Nothing
        Me.txt_DOB.Top = 0.05!
        Me.txt_DOB.Width = 0.75!
        '
        'txt_Gender
        '
        Me.txt_Gender.CanGrow = False
        Me.txt_Gender.DataField = "Gender"
        Me.txt_Gender.Height = 0.1875!
        Me.txt_Gender.Left = 2.438!
        Me.txt_Gender.MultiLine = False
        Me.txt_Gender.Name = "txt_Gender"
        Me.txt_Gender.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Gender.Text = Nothing
        Me.txt_Gender.Top = 0.05!
        Me.txt_Gender.Width = 0.3125!
        '
        'txt_Ethnicity
        '
        Me.txt_Ethnicity.CanGrow = False
        Me.txt_Ethnicity.DataField = "Screening_Date"
        Me.txt_Ethnicity.Height = 0.1875!
        Me.txt_Ethnicity.Left = 2.75!
        Me.txt_Ethnicity.MultiLine = False
        Me.txt_Ethnicity.Name = "txt_Ethnicity"
        Me.txt_Ethnicity.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Ethnicity.Text = Nothing
        Me.txt_Ethnicity.Top = 0.05!
        Me.txt_Ethnicity.Width = 1.1875!
        '
        'txt_Weight
        '
        Me.txt_Weight.CanGrow = False
        Me.txt_Weight.Height = 0.1875!
        Me.txt_Weight.Left = 3.938!
        Me.txt_Weight.MultiLine = False
        Me.txt_Weight.Name = "txt_Weight"
        Me.txt_Weight.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Weight.Text = Nothing
        Me.txt_Weight.Top = 0.05!
        Me.txt_Weight.Width = 0.8125!
        '
        'txt_Height
        '
        Me.txt_Height.CanGrow = False
        Me.txt_Height.Height = 0.1875!
        Me.txt_Height.Left = 4.813!
        Me.txt_Height.MultiLine = False
        Me.txt_Height.Name = "txt_Height"
        Me.txt_Height.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Height.Text = Nothing
        Me.txt_Height.Top = 0.05!
        Me.txt_Height.Width = 0.8125!
        '
        'txt_HasAN
        '
        Me.txt_HasAN.CanGrow = False
        Me.txt_HasAN.Height = 0.1875!
        Me.txt_HasAN.Left = 5.688!
        Me.txt_HasAN.MultiLine = False
        Me.txt_HasAN.Name = "txt_HasAN"
        Me.txt_HasAN.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_HasAN.Text = Nothing
        Me.txt_HasAN.Top = 0.05!
        Me.txt_HasAN.Width = 0.5!
        '
        'txt_BP1
        '
        Me.txt_BP1.CanGrow = False
        Me.txt_BP1.Height = 0.1875!
        Me.txt_BP1.Left = 6.25!
        Me.txt_BP1.MultiLine = False
        Me.txt_BP1.Name = "txt_BP1"
        Me.txt_BP1.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_BP1.Text = Nothing
        Me.txt_BP1.Top = 0.05!
        Me.txt_BP1.Width = 0.9375!
        '
        'txt_BP2
        '
        Me.txt_BP2.CanGrow = False
        Me.txt_BP2.Height = 0.1875!
        Me.txt_BP2.Left = 7.25!
        Me.txt_BP2.MultiLine = False
        Me.txt_BP2.Name = "txt_BP2"
        Me.txt_BP2.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_BP2.Text = Nothing
        Me.txt_BP2.Top = 0.05!
        Me.txt_BP2.Width = 0.9375!
        '
        'txt_Physician
        '
        Me.txt_Physician.CanGrow = False
        Me.txt_Physician.Height = 0.1875!
        Me.txt_Physician.Left = 8.5!
        Me.txt_Physician.MultiLine = False
        Me.txt_Physician.Name = "txt_Physician"
        Me.txt_Physician.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Physician.Text = Nothing
        Me.txt_Physician.Top = 0.05!
        Me.txt_Physician.Width = 0.3125!
        '
        'txt_Treatment
        '
        Me.txt_Treatment.CanGrow = False
        Me.txt_Treatment.Height = 0.1875!
        Me.txt_Treatment.Left = 8.938!
        Me.txt_Treatment.MultiLine = False
        Me.txt_Treatment.Name = "txt_Treatment"
        Me.txt_Treatment.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Treatment.Text = Nothing
        Me.txt_Treatment.Top = 0.05!
        Me.txt_Treatment.Width = 1.0!
        '
        'PageFooter
        '
        Me.PageFooter.CanGrow = False
        Me.PageFooter.Name = "PageFooter"
        '
        'GrpHdr
        '
        Me.GrpHdr.CanGrow = False
        Me.GrpHdr.ColumnGroupKeepTogether = True
        Me.GrpHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Grp0, Me.lbl_Grp1, Me.txt_Grade, Me.txt_TotalInGrade, Me.txt_TotalWithAN, Me.lbl_Hdr0, Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lbl_Hdr8, Me.lbl_Hdr9, Me.lbl_Hdr10, Me.Line2})
        Me.GrpHdr.DataField = "Yr_Started_K"
        Me.GrpHdr.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.All
        Me.GrpHdr.Height = 0.6979167!
        Me.GrpHdr.KeepTogether = True
        Me.GrpHdr.Name = "GrpHdr"
        Me.GrpHdr.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.Before
        Me.GrpHdr.RepeatStyle = GrapeCity.ActiveReports.SectionReportModel.RepeatStyle.OnPage
        '
        'lbl_Grp0
        '
        Me.lbl_Grp0.Height = 0.25!
        Me.lbl_Grp0.HyperLink = Nothing
        Me.lbl_Grp0.Left = 0.125!
        Me.lbl_Grp0.MultiLine = False
        Me.lbl_Grp0.Name = "lbl_Grp0"
        Me.lbl_Grp0.Style = "font-size: 12pt; font-weight: bold; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Grp0.Text = "Total Number Screened in Grade "
        Me.lbl_Grp0.Top = 0.0625!
        Me.lbl_Grp0.Width = 2.6875!
        '
        'lbl_Grp1
        '
        Me.lbl_Grp1.Height = 0.25!
        Me.lbl_Grp1.HyperLink = Nothing
        Me.lbl_Grp1.Left = 5.0!
        Me.lbl_Grp1.MultiLine = False
        Me.lbl_Grp1.Name = "lbl_Grp1"
        Me.lbl_Grp1.Style = "font-size: 12pt; font-weight: bold; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Grp1.Text = "Total Number with AN:"
        Me.lbl_Grp1.Top = 0.0625!
        Me.lbl_Grp1.Width = 1.875!
        '
        'txt_Grade
        '
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.25!
        Me.txt_Grade.Left = 2.8125!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "font-size: 12pt; font-weight: bold; text-align: center; vertical-align: middle; d" &
    "do-char-set: 0"
        Me.txt_Grade.Text = "1st:"
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.375!
        '
        'txt_TotalInGrade
        '
        Me.txt_TotalInGrade.CanGrow = False
        Me.txt_TotalInGrade.Height = 0.25!
        Me.txt_TotalInGrade.Left = 3.1875!
        Me.txt_TotalInGrade.MultiLine = False
        Me.txt_TotalInGrade.Name = "txt_TotalInGrade"
        Me.txt_TotalInGrade.Style = "font-size: 12pt; font-weight: bold; text-decoration: underline; vertical-align: " &
    "middle; ddo-char-set: 0"
        Me.txt_TotalInGrade.Text = "          "
        Me.txt_TotalInGrade.Top = 0.0625!
        Me.txt_TotalInGrade.Width = 1.0625!
        '
        'txt_TotalWithAN
        '
        Me.txt_TotalWithAN.CanGrow = False
        Me.txt_TotalWithAN.Height = 0.25!
        Me.txt_TotalWithAN.Left = 6.875!
        Me.txt_TotalWithAN.MultiLine = False
        Me.txt_TotalWithAN.Name = "txt_TotalWithAN"
        Me.txt_TotalWithAN.Style = "font-size: 12pt; font-weight: bold; text-decoration: underline; vertical-align: " &
    "middle; ddo-char-set: 0"
        Me.txt_TotalWithAN.Text = "          "
        Me.txt_TotalWithAN.Top = 0.0625!
        Me.txt_TotalWithAN.Width = 1.0625!
        '
        'lbl_Hdr0
        '
        Me.lbl_Hdr0.Height = 0.3125!
        Me.lbl_Hdr0.HyperLink = Nothing
        Me.lbl_Hdr0.Left = 0.0625!
        Me.lbl_Hdr0.Name = "lbl_Hdr0"
        Me.lbl_Hdr0.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr0.Text = "Name / ID"
        Me.lbl_Hdr0.Top = 0.375!
        Me.lbl_Hdr0.Width = 1.25!
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.375!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 1.6875!
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr1.Text = "Date of Birth"
        Me.lbl_Hdr1.Top = 0.3125!
        Me.lbl_Hdr1.Width = 0.75!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.3125!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 2.4375!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr2.Text = "Sex"
        Me.lbl_Hdr2.Top = 0.375!
        Me.lbl_Hdr2.Width = 0.3125!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Height = 0.375!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 2.875!
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr3.Text = "Race / Ethnicity"
        Me.lbl_Hdr3.Top = 0.3125!
        Me.lbl_Hdr3.Width = 0.9375!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Height = 0.375!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 3.9375!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr4.Text = "Weight (lbs.)"
        Me.lbl_Hdr4.Top = 0.3125!
        Me.lbl_Hdr4.Width = 0.8125!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.375!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 4.8125!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr5.Text = "  Height    (in.)  "
        Me.lbl_Hdr5.Top = 0.3125!
        Me.lbl_Hdr5.Width = 0.8125!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.3125!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 5.6875!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr6.Text = "AN?"
        Me.lbl_Hdr6.Top = 0.375!
        Me.lbl_Hdr6.Width = 0.5!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.375!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 6.25!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr7.Text = "BP (1st measure)"
        Me.lbl_Hdr7.Top = 0.3125!
        Me.lbl_Hdr7.Width = 0.9375!
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Height = 0.375!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 7.25!
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr8.Text = "BP (2nd measure)"
        Me.lbl_Hdr8.Top = 0.3125!
        Me.lbl_Hdr8.Width = 0.9375!
        '
        'lbl_Hdr9
        '
        Me.lbl_Hdr9.Height = 0.375!
        Me.lbl_Hdr9.HyperLink = Nothing
        Me.lbl_Hdr9.Left = 8.25!
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr9.Text = "Referred? (Y/N)"
        Me.lbl_Hdr9.Top = 0.3125!
        Me.lbl_Hdr9.Width = 0.8125!
        '
        'lbl_Hdr10
        '
        Me.lbl_Hdr10.Height = 0.25!
        Me.lbl_Hdr10.HyperLink = Nothing
        Me.lbl_Hdr10.Left = 9.125!
        Me.lbl_Hdr10.Name = "lbl_Hdr10"
        Me.lbl_Hdr10.Style = "font-weight: bold; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr10.Text = "Results?"
        Me.lbl_Hdr10.Top = 0.4375!
        Me.lbl_Hdr10.Width = 0.8125!
        '
        'Line2
        '
        Me.Line2.Height = 0!
        Me.Line2.Left = 0.0625!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.6875!
        Me.Line2.Width = 9.875!
        Me.Line2.X1 = 0.0625!
        Me.Line2.X2 = 9.9375!
        Me.Line2.Y1 = 0.6875!
        Me.Line2.Y2 = 0.6875!
        '
        'GrpFtr
        '
        Me.GrpFtr.CanGrow = False
        Me.GrpFtr.Height = 0.0!
        Me.GrpFtr.KeepTogether = True
        Me.GrpFtr.Name = "GrpFtr"
        '
        'RptAcanthosisAntes
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GrpHdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GrpFtr)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size" &
            ": 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading" &
            "2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.txt_IDNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ethnicity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Weight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Height, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_HasAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BP1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BP2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Physician, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Treatment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grp0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TotalInGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TotalWithAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents GrpHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents txt_IDNumber As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_DOB As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ethnicity As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Weight As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Height As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_HasAN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BP1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BP2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Physician As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Treatment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Grp0 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Grp1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TotalInGrade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TotalWithAN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Hdr0 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
End Class
