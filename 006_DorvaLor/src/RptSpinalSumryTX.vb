' Builds a spinal screening summary table grouped by grade or, for any non-zero sub-report number,
' by age in years, split into two gender blocks per group. DataInitialize reads every row of the
' reader dr, decides each row's group and tallies it into the flat integer array data_vec, then
' adds the column totals. It then replaces dr with a 33-row query whose rows only drive 33 Detail
' passes. Detail_Format prints one 15-slot block of data_vec per pass, with the last pass showing
' the totals. The rptNo value captured in ReportStart steers both the tally and the row labels.
Option Compare Text

Imports GrapeCity.ActiveReports.Document.Drawing
Imports GrapeCity.ActiveReports.Document.Section
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns

''' <summary>
''' Landscape summary report: the page header holds three caption groups, and the Detail section
''' prints one gender block of counts per pass.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptSpinalSumryTX
    Inherits NABaseRpt

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' Copied from ReportData.SubReportNo at report start; 0 groups rows by grade, any other value
    ''' groups them by age in years.
    ''' </summary>
    Private rptNo As Integer
    ''' <summary>
    ''' Tally table of 495 ints laid out as 33 blocks of 15 slots. Slot 0 holds the grade or age
    ''' label. Slots 1..14 hold screened, prior treatment, rescreened, referred, not screened,
    ''' normal, scoliosis, kyphosis, other diagnosis, observation, bracing, surgery, other treatment
    ''' and results unavailable. Each group owns 30 slots: the non-M block comes first and the M
    ''' block starts 15 later. The block at 480 holds the column totals.
    ''' </summary>
    Private data_vec() As Integer

    Public Sub New()
        ' Building the layout in the constructor means every control and section exists before any
        ' report event handler touches them.
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The designer container is released only on an explicit dispose; the base report then
    ''' releases its own resources in both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (ARcomponents Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "ActiveReports Designer generated code"

    ''' <summary>
    ''' Sections are added to the report in this order at the end of InitializeComponent; the Format
    ''' event of Detail is handled below.
    ''' </summary>
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptSpinalSumryTX))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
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
        Me.lbl_Hdr11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line3 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line4 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line5 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Screened = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PriorTreatment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Rescreened = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Referred = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Normal = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Scoliosis = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Kyphosis = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_DiagOther = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Observation = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Bracing = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Surgery = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TreatmentOther = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ResultsUnavail = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NotScreened = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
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
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Screened, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PriorTreatment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Rescreened, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Normal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Scoliosis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Kyphosis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DiagOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Observation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Bracing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Surgery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TreatmentOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ResultsUnavail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotScreened, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr0, Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lbl_Hdr8, Me.lbl_Hdr9, Me.lbl_Hdr10, Me.lbl_Hdr11, Me.lbl_Hdr12, Me.lbl_Hdr13, Me.lbl_Hdr14, Me.lbl_Hdr15, Me.lbl_Hdr16, Me.lbl_Hdr17, Me.Line1, Me.Line2, Me.Line3, Me.Line4, Me.Line5, Me.lbl_Hdr18})
        Me.PageHeader.Height = 2.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr0
        '
        Me.lbl_Hdr0.Height = 0.1875!
        Me.lbl_Hdr0.HyperLink = Nothing
        Me.lbl_Hdr0.Left = 0.0625!
        Me.lbl_Hdr0.MultiLine = False
        Me.lbl_Hdr0.Name = "lbl_Hdr0"
        Me.lbl_Hdr0.Style = "text-align: center; vertical-align: bottom; white-space: nowrap"
        Me.lbl_Hdr0.Text = "Grade"
        Me.lbl_Hdr0.Top = 1.8125!
        Me.lbl_Hdr0.Width = 0.5!
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 1.125!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center; vertical-align: bottom; white-space: nowrap"
        Me.lbl_Hdr1.Text = "Screened"
        Me.lbl_Hdr1.Top = 1.8125!
        Me.lbl_Hdr1.Width = 0.75!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.375!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 0.4375!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "text-align: center; vertical-align: bottom; white-space: inherit"
        Me.lbl_Hdr2.Text = "Under Prior Treatment"
        Me.lbl_Hdr2.Top = 1.4375!
        Me.lbl_Hdr2.Width = 0.9375001!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Height = 0.25!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 1.75!
        Me.lbl_Hdr3.MultiLine = False
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr3.Text = "Rescreened"
        Me.lbl_Hdr3.Top = 1.5625!
        Me.lbl_Hdr3.Width = 0.8125!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Height = 0.1875!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 2.5625!
        Me.lbl_Hdr4.MultiLine = False
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr4.Text = "Referred"
        Me.lbl_Hdr4.Top = 1.8125!
        Me.lbl_Hdr4.Width = 0.6875!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.1875!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 4.0625!
        Me.lbl_Hdr5.MultiLine = False
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr5.Text = "Normal"
        Me.lbl_Hdr5.Top = 1.8125!
        Me.lbl_Hdr5.Width = 0.625!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.25!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.625!
        Me.lbl_Hdr6.MultiLine = False
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr6.Text = "Scoliosis"
        Me.lbl_Hdr6.Top = 1.5625!
        Me.lbl_Hdr6.Width = 0.6875!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.1875!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 5.25!
        Me.lbl_Hdr7.MultiLine = False
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr7.Text = "Kyphosis"
        Me.lbl_Hdr7.Top = 1.8125!
        Me.lbl_Hdr7.Width = 0.6875!
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Height = 0.25!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 5.875!
        Me.lbl_Hdr8.MultiLine = False
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr8.Text = "Other"
        Me.lbl_Hdr8.Top = 1.5625!
        Me.lbl_Hdr8.Width = 0.6875!
        '
        'lbl_Hdr9
        '
        Me.lbl_Hdr9.Height = 0.375!
        Me.lbl_Hdr9.HyperLink = Nothing
        Me.lbl_Hdr9.Left = 6.5625!
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Style = "text-align: center; vertical-align: bottom; white-space: inherit; ddo-char-set: 0"
        Me.lbl_Hdr9.Text = "Observation Only"
        Me.lbl_Hdr9.Top = 1.625!
        Me.lbl_Hdr9.Width = 0.8125!
        '
        'lbl_Hdr10
        '
        Me.lbl_Hdr10.Height = 0.1875!
        Me.lbl_Hdr10.HyperLink = Nothing
        Me.lbl_Hdr10.Left = 7.375!
        Me.lbl_Hdr10.MultiLine = False
        Me.lbl_Hdr10.Name = "lbl_Hdr10"
        Me.lbl_Hdr10.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr10.Text = "Bracing"
        Me.lbl_Hdr10.Top = 1.8125!
        Me.lbl_Hdr10.Width = 0.5625!
        '
        'lbl_Hdr11
        '
        Me.lbl_Hdr11.Height = 0.25!
        Me.lbl_Hdr11.HyperLink = Nothing
        Me.lbl_Hdr11.Left = 7.9375!
        Me.lbl_Hdr11.MultiLine = False
        Me.lbl_Hdr11.Name = "lbl_Hdr11"
        Me.lbl_Hdr11.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr11.Text = "Surgery"
        Me.lbl_Hdr11.Top = 1.5625!
        Me.lbl_Hdr11.Width = 0.625!
        '
        'lbl_Hdr12
        '
        Me.lbl_Hdr12.Height = 0.1875!
        Me.lbl_Hdr12.HyperLink = Nothing
        Me.lbl_Hdr12.Left = 8.5!
        Me.lbl_Hdr12.MultiLine = False
        Me.lbl_Hdr12.Name = "lbl_Hdr12"
        Me.lbl_Hdr12.Style = "text-align: center; vertical-align: bottom; white-space: nowrap; ddo-char-set: 0"
        Me.lbl_Hdr12.Text = "Other"
        Me.lbl_Hdr12.Top = 1.8125!
        Me.lbl_Hdr12.Width = 0.6875!
        '
        'lbl_Hdr13
        '
        Me.lbl_Hdr13.Height = 0.375!
        Me.lbl_Hdr13.HyperLink = Nothing
        Me.lbl_Hdr13.Left = 9.125!
        Me.lbl_Hdr13.Name = "lbl_Hdr13"
        Me.lbl_Hdr13.Style = "text-align: center; vertical-align: bottom; white-space: inherit; ddo-char-set: 0"
        Me.lbl_Hdr13.Text = "Results Unavailable"
        Me.lbl_Hdr13.Top = 1.4375!
        Me.lbl_Hdr13.Width = 0.8125!
        '
        'lbl_Hdr14
        '
        Me.lbl_Hdr14.Height = 0.3125!
        Me.lbl_Hdr14.HyperLink = Nothing
        Me.lbl_Hdr14.Left = 0.5!
        Me.lbl_Hdr14.Name = "lbl_Hdr14"
        Me.lbl_Hdr14.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr14.Text = "Student Spinal Screening"
        Me.lbl_Hdr14.Top = 1.0!
        Me.lbl_Hdr14.Width = 3.0!
        '
        'lbl_Hdr15
        '
        Me.lbl_Hdr15.Height = 0.25!
        Me.lbl_Hdr15.HyperLink = Nothing
        Me.lbl_Hdr15.Left = 4.4375!
        Me.lbl_Hdr15.Name = "lbl_Hdr15"
        Me.lbl_Hdr15.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr15.Text = "Physician Diagnosis"
        Me.lbl_Hdr15.Top = 1.125!
        Me.lbl_Hdr15.Width = 1.75!
        '
        'lbl_Hdr16
        '
        Me.lbl_Hdr16.Height = 0.25!
        Me.lbl_Hdr16.HyperLink = Nothing
        Me.lbl_Hdr16.Left = 7.4375!
        Me.lbl_Hdr16.Name = "lbl_Hdr16"
        Me.lbl_Hdr16.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr16.Text = "Treatment Plan"
        Me.lbl_Hdr16.Top = 1.125!
        Me.lbl_Hdr16.Width = 1.75!
        '
        'lbl_Hdr17
        '
        Me.lbl_Hdr17.Height = 0.25!
        Me.lbl_Hdr17.HyperLink = Nothing
        Me.lbl_Hdr17.Left = 4.625!
        Me.lbl_Hdr17.Name = "lbl_Hdr17"
        Me.lbl_Hdr17.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr17.Text = "Results of Referrals"
        Me.lbl_Hdr17.Top = 0.875!
        Me.lbl_Hdr17.Width = 4.1875!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0625!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 2.0!
        Me.Line1.Width = 9.875!
        Me.Line1.X1 = 0.0625!
        Me.Line1.X2 = 9.9375!
        Me.Line1.Y1 = 2.0!
        Me.Line1.Y2 = 2.0!
        '
        'Line2
        '
        Me.Line2.Height = 0.0!
        Me.Line2.Left = 0.0625!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 1.375!
        Me.Line2.Width = 3.875!
        Me.Line2.X1 = 0.0625!
        Me.Line2.X2 = 3.9375!
        Me.Line2.Y1 = 1.375!
        Me.Line2.Y2 = 1.375!
        '
        'Line3
        '
        Me.Line3.Height = 0.0!
        Me.Line3.Left = 4.125!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 1.375!
        Me.Line3.Width = 2.375!
        Me.Line3.X1 = 4.125!
        Me.Line3.X2 = 6.5!
        Me.Line3.Y1 = 1.375!
        Me.Line3.Y2 = 1.375!
        '
        'Line4
        '
        Me.Line4.Height = 0.0!
        Me.Line4.Left = 6.625!
        Me.Line4.LineWeight = 1.0!
        Me.Line4.Name = "Line4"
        Me.Line4.Top = 1.375!
        Me.Line4.Width = 3.3125!
        Me.Line4.X1 = 6.625!
        Me.Line4.X2 = 9.9375!
        Me.Line4.Y1 = 1.375!
        Me.Line4.Y2 = 1.375!
        '
        'Line5
        '
        Me.Line5.Height = 0.0!
        Me.Line5.Left = 4.125!
        Me.Line5.LineWeight = 1.0!
        Me.Line5.Name = "Line5"
        Me.Line5.Top = 1.125!
        Me.Line5.Width = 5.8125!
        Me.Line5.X1 = 4.125!
        Me.Line5.X2 = 9.9375!
        Me.Line5.Y1 = 1.125!
        Me.Line5.Y2 = 1.125!
        '
        'lbl_Hdr18
        '
        Me.lbl_Hdr18.Height = 0.375!
        Me.lbl_Hdr18.HyperLink = Nothing
        Me.lbl_Hdr18.Left = 3.1875!
        Me.lbl_Hdr18.Name = "lbl_Hdr18"
        Me.lbl_Hdr18.Style = "text-align: center; vertical-align: bottom; white-space: inherit; ddo-char-set: 0"
        Me.lbl_Hdr18.Text = "Not Screened"
        Me.lbl_Hdr18.Top = 1.4375!
        Me.lbl_Hdr18.Width = 0.6875!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Screened, Me.txt_PriorTreatment, Me.txt_Rescreened, Me.txt_Referred, Me.txt_Normal, Me.txt_Scoliosis, Me.txt_Kyphosis, Me.txt_DiagOther, Me.txt_Observation, Me.txt_Bracing, Me.txt_Surgery, Me.txt_TreatmentOther, Me.txt_ResultsUnavail, Me.txt_NotScreened})
        Me.Detail.Height = 0.2604167!
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 0.0!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: right"
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.5!
        '
        'txt_Screened
        '
        Me.txt_Screened.CanGrow = False
        Me.txt_Screened.Height = 0.1875!
        Me.txt_Screened.Left = 1.25!
        Me.txt_Screened.MultiLine = False
        Me.txt_Screened.Name = "txt_Screened"
        Me.txt_Screened.Style = "text-align: right"
        Me.txt_Screened.Text = Nothing
        Me.txt_Screened.Top = 0.0625!
        Me.txt_Screened.Width = 0.5!
        '
        'txt_PriorTreatment
        '
        Me.txt_PriorTreatment.CanGrow = False
        Me.txt_PriorTreatment.Height = 0.1875!
        Me.txt_PriorTreatment.Left = 0.5625!
        Me.txt_PriorTreatment.MultiLine = False
        Me.txt_PriorTreatment.Name = "txt_PriorTreatment"
        Me.txt_PriorTreatment.Style = "text-align: right"
        Me.txt_PriorTreatment.Text = Nothing
        Me.txt_PriorTreatment.Top = 0.0625!
        Me.txt_PriorTreatment.Width = 0.5!
        '
        'txt_Rescreened
        '
        Me.txt_Rescreened.CanGrow = False
        Me.txt_Rescreened.Height = 0.1875!
        Me.txt_Rescreened.Left = 1.9375!
        Me.txt_Rescreened.MultiLine = False
        Me.txt_Rescreened.Name = "txt_Rescreened"
        Me.txt_Rescreened.Style = "text-align: right"
        Me.txt_Rescreened.Text = Nothing
        Me.txt_Rescreened.Top = 0.0625!
        Me.txt_Rescreened.Width = 0.5625!
        '
        'txt_Referred
        '
        Me.txt_Referred.CanGrow = False
        Me.txt_Referred.Height = 0.1875!
        Me.txt_Referred.Left = 2.625!
        Me.txt_Referred.MultiLine = False
        Me.txt_Referred.Name = "txt_Referred"
        Me.txt_Referred.Style = "text-align: right"
        Me.txt_Referred.Text = Nothing
        Me.txt_Referred.Top = 0.0625!
        Me.txt_Referred.Width = 0.5625!
        '
        'txt_Normal
        '
        Me.txt_Normal.CanGrow = False
        Me.txt_Normal.Height = 0.1875!
        Me.txt_Normal.Left = 4.125!
        Me.txt_Normal.MultiLine = False
        Me.txt_Normal.Name = "txt_Normal"
        Me.txt_Normal.Style = "text-align: right"
        Me.txt_Normal.Text = Nothing
        Me.txt_Normal.Top = 0.0625!
        Me.txt_Normal.Width = 0.4375!
        '
        'txt_Scoliosis
        '
        Me.txt_Scoliosis.CanGrow = False
        Me.txt_Scoliosis.Height = 0.1875!
        Me.txt_Scoliosis.Left = 4.75!
        Me.txt_Scoliosis.MultiLine = False
        Me.txt_Scoliosis.Name = "txt_Scoliosis"
        Me.txt_Scoliosis.Style = "text-align: right"
        Me.txt_Scoliosis.Text = Nothing
        Me.txt_Scoliosis.Top = 0.0625!
        Me.txt_Scoliosis.Width = 0.4375!
        '
        'txt_Kyphosis
        '
        Me.txt_Kyphosis.CanGrow = False
        Me.txt_Kyphosis.Height = 0.1875!
        Me.txt_Kyphosis.Left = 5.375!
        Me.txt_Kyphosis.MultiLine = False
        Me.txt_Kyphosis.Name = "txt_Kyphosis"
        Me.txt_Kyphosis.Style = "text-align: right"
        Me.txt_Kyphosis.Text = Nothing
        Me.txt_Kyphosis.Top = 0.0625!
        Me.txt_Kyphosis.Width = 0.4375!
        '
        'txt_DiagOther
        '
        Me.txt_DiagOther.CanGrow = False
        Me.txt_DiagOther.Height = 0.1875!
        Me.txt_DiagOther.Left = 6.0!
        Me.txt_DiagOther.MultiLine = False
        Me.txt_DiagOther.Name = "txt_DiagOther"
        Me.txt_DiagOther.Style = "text-align: right"
        Me.txt_DiagOther.Text = Nothing
        Me.txt_DiagOther.Top = 0.0625!
        Me.txt_DiagOther.Width = 0.4375!
        '
        'txt_Observation
        '
        Me.txt_Observation.CanGrow = False
        Me.txt_Observation.Height = 0.1875!
        Me.txt_Observation.Left = 6.75!
        Me.txt_Observation.MultiLine = False
        Me.txt_Observation.Name = "txt_Observation"
        Me.txt_Observation.Style = "text-align: right"
        Me.txt_Observation.Text = Nothing
        Me.txt_Observation.Top = 0.0625!
        Me.txt_Observation.Width = 0.4375!
        '
        'txt_Bracing
        '
        Me.txt_Bracing.CanGrow = False
        Me.txt_Bracing.Height = 0.1875!
        Me.txt_Bracing.Left = 7.375!
        Me.txt_Bracing.MultiLine = False
        Me.txt_Bracing.Name = "txt_Bracing"
        Me.txt_Bracing.Style = "text-align: right"
        Me.txt_Bracing.Text = Nothing
        Me.txt_Bracing.Top = 0.0625!
        Me.txt_Bracing.Width = 0.4375!
        '
        'txt_Surgery
        '
        Me.txt_Surgery.CanGrow = False
        Me.txt_Surgery.Height = 0.1875!
        Me.txt_Surgery.Left = 8.0!
        Me.txt_Surgery.MultiLine = False
        Me.txt_Surgery.Name = "txt_Surgery"
        Me.txt_Surgery.Style = "text-align: right"
        Me.txt_Surgery.Text = Nothing
        Me.txt_Surgery.Top = 0.0625!
        Me.txt_Surgery.Width = 0.4375!
        '
        'txt_TreatmentOther
        '
        Me.txt_TreatmentOther.CanGrow = False
        Me.txt_TreatmentOther.Height = 0.1875!
        Me.txt_TreatmentOther.Left = 8.625!
        Me.txt_TreatmentOther.MultiLine = False
        Me.txt_TreatmentOther.Name = "txt_TreatmentOther"
        Me.txt_TreatmentOther.Style = "text-align: right"
        Me.txt_TreatmentOther.Text = Nothing
        Me.txt_TreatmentOther.Top = 0.0625!
        Me.txt_TreatmentOther.Width = 0.4375!
        '
        'txt_ResultsUnavail
        '
        Me.txt_ResultsUnavail.CanGrow = False
        Me.txt_ResultsUnavail.Height = 0.1875!
        Me.txt_ResultsUnavail.Left = 9.25!
        Me.txt_ResultsUnavail.MultiLine = False
        Me.txt_ResultsUnavail.Name = "txt_ResultsUnavail"
        Me.txt_ResultsUnavail.Style = "text-align: right"
        Me.txt_ResultsUnavail.Text = Nothing
        Me.txt_ResultsUnavail.Top = 0.0625!
        Me.txt_ResultsUnavail.Width = 0.4375!
        '
        'txt_NotScreened
        '
        Me.txt_NotScreened.CanGrow = False
        Me.txt_NotScreened.Height = 0.1875!
        Me.txt_NotScreened.Left = 3.3125!
        Me.txt_NotScreened.MultiLine = False
        Me.txt_NotScreened.Name = "txt_NotScreened"
        Me.txt_NotScreened.Style = "text-align: right"
        Me.txt_NotScreened.Text = Nothing
        Me.txt_NotScreened.Top = 0.0625!
        Me.txt_NotScreened.Width = 0.5625!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptSpinalSumryTX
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
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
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
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Screened, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PriorTreatment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Rescreened, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Normal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Scoliosis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Kyphosis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DiagOther, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Observation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Bracing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Surgery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TreatmentOther, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ResultsUnavail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotScreened, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' Caption labels in the page header, each placed roughly above the Detail text box of its
    ''' column, so moving a column means moving both.
    ''' </summary>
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
    Friend WithEvents lbl_Hdr11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr17 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Line1 runs across the full print width under the captions, Line2 to Line4 underline the
    ''' three caption groups, and Line5 sits under the top caption over the two right-hand groups.
    ''' </summary>
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line4 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line5 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr18 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Filled on each pass by Detail_Format: txt_Grade gets the row label, and every other box
    ''' shows one data_vec slot, e.g. txt_NotScreened shows slot 5.
    ''' </summary>
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Screened As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_PriorTreatment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Rescreened As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Referred As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Normal As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Scoliosis As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Kyphosis As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_DiagOther As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Observation As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Bracing As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Surgery As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TreatmentOther As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_ResultsUnavail As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NotScreened As GrapeCity.ActiveReports.SectionReportModel.TextBox

#End Region

   ''' <summary>
   ''' Hides the record count and captures the grouping mode. DataInitialize and Detail_Format both
   ''' read rptNo.
   ''' </summary>
   Private Sub RptSpinalSumryTX_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ReportStart
      '*******************************************************************************************
      '* Summaries
      '*******************************************************************************************
      Me.ShowRecordCount = False

      ' Any value other than 0 switches both the tally positions and the row labels to age
      ' grouping.
      rptNo = ReportData.SubReportNo
   End Sub

   ''' <summary>
   ''' Does all counting up front. It reads every row, clamps each row into a group, tallies it into
   ''' data_vec and adds the totals. It then swaps dr for a fixed query so Detail_Format has records
   ''' to format.
   ''' </summary>
   Private Sub RptSpinalSumryTX_DataInitialize(sender As Object, e As EventArgs) Handles MyBase.DataInitialize
      Dim Str_SQL As String
      Try
         '*******************************************************************************************
         '* Extract Grades (expecting to use K--12) and tally the totals for each.
         '*******************************************************************************************
         ReDim data_vec(494)

         Dim screen_type As String
         Dim condition_type As String
         Dim grade_num As Integer
         Dim rowCnt As Integer = 0
         ' -99 lies outside both clamped ranges (-3..12 and 4..19), so the first row always takes
         ' the group-change branch and sets pos.
         Dim prev_grade As Integer = -99
         Dim prev_gender As String = "#"
         Dim prev_key As Integer
         Dim pos As Integer
         Dim cond_pos As Integer
         ' grand_total carries pending not-screened counts for students whose rows have shown no
         ' SPINAL screening yet; it is posted into slot 5 of the current block and reset.
         Dim grand_total As Integer
         ' included becomes True once the current student has been tallied; rescreened becomes
         ' True once that student has added to slot 3.
         Dim included As Boolean
         Dim rescreened As Boolean

         ' With no rows the report is cancelled. The jump stays inside the Try, so Finally still
         ' closes the reader and the query after the Try still runs.
         If Not dr.HasRows Then
            CancelAR(Me)
            GoTo CleanUp
         End If

         ' The first row counts as a new student unless its Student_Key is itself 0.
         prev_key = 0
         pos = 0
         grand_total = 0
         included = False
         rescreened = False

         While dr.Read()
            If rptNo = 0 Then
               '*******************************************************************************************
               '* Spinal numbers normally printed by grade, but if grade was missing we will use age.
               '*******************************************************************************************
               grade_num = drShrt(dr, "Yr_Started_K")
               If grade_num < 0 Then grade_num = 0

               grade_num = Calc_Grade(grade_num)
               ' Clamping keeps pos within 0..465: grade -3 maps to 0, grade 12 maps to (12+3)*30
               ' = 450, and an M row adds 15.
               If grade_num < -3 Then                         'limit low end
                  grade_num = -3
               ElseIf grade_num > 12 Then                     'limit high end
                  grade_num = 12
               End If

            Else
               '*******************************************************************************************
               '* Spinal numbers normally printed by grade, but if grade was missing we will use age.
               '*******************************************************************************************
               grade_num = Calc_Age(drDat(dr, "Date_of_Birth"), drDat(dr, "Screening_Date")) \ 12
               ' Keeps (age-4)*30 within 0..450; e.g. a Calc_Age result of 100 gives 100 \ 12 = 8
               ' and a block at (8-4)*30 = 120.
               If grade_num < 4 Then grade_num = 4            'limit minimum age to 4
               If grade_num > 19 Then grade_num = 19          'limit oldest age to 19
            End If

            rowCnt += 1
            ReportData.callingForm.Progress = rowCnt

            ' screen_type holds the gender only until the group is settled; further down it is
            ' overwritten with the screening type.
            screen_type = drStr(dr, "Gender")
            ' Breaks are found by comparing with the previous row only. A group seen again later
            ' re-enters its block and keeps adding to it. rescreened is reset at every break.
            If prev_grade <> grade_num Then
               '*******************************************************************************************
               '* We had a change Gender and/or change Grade - Just post results into Data_Vec
               '*******************************************************************************************
               If prev_grade <> -99 Then
                  ' Pending not-screened students belong to the block being left, so they are
                  ' posted before pos moves.
                  data_vec(pos + 5) += grand_total
               End If
               grand_total = 0

               If rptNo = 0 Then
                  ' Example: a grade 2 row gives (2+3)*30 = 150 for the non-M block and 165 for
                  ' the M block.
                  pos = (grade_num + 3) * 30
               Else
                  pos = (grade_num - 4) * 30
               End If
               ' Under Option Compare Text this test ignores case. Any gender value other than M,
               ' including blank, lands in the first block of the pair.
               If screen_type = "M" Then                         'bump the array to spot for males
                  pos += 15
               End If
               ' Detail_Format prints this label. A group value of 0 stores 0 here as well, which
               ' is why the skip test there also checks the count slots.
               data_vec(pos) = grade_num                         'assign the grade to the group; the rest come along as new data is entered
               rescreened = False
               prev_grade = grade_num
               prev_gender = screen_type

            ElseIf prev_gender <> screen_type Then
               '*******************************************************************************************
               '* We had a change Gender only
               '*******************************************************************************************
               data_vec(pos + 5) += grand_total
               grand_total = 0

               ' Same position formula as the grade branch; only the gender half of the pair
               ' changes.
               If rptNo = 0 Then
                  pos = (grade_num + 3) * 30
               Else
                  pos = (grade_num - 4) * 30
               End If
               If screen_type = "M" Then                          'bump the array to spot for males
                  pos += 15
               End If
               data_vec(pos) = grade_num                          'assign the grade to the group; the rest come along as new data is entered
               rescreened = False
               prev_gender = screen_type
            End If

            '*******************************************************************************************
            '* Extract current record information
            '*******************************************************************************************
            If drStr(dr, "Screening_Type").Trim.Length = 0 OrElse
               String.Compare("N/A", drStr(dr, "Result").Trim, True) = 0 Then
               '*******************************************************************************************
               '* There is no measurement so process as not screened
               '*******************************************************************************************
               data_vec(pos + 5) += grand_total + 1
               ' A blank screening type or an N/A result counts the row as not screened at once,
               ' with any pending count. included is cleared so that a later SPINAL row of the
               ' same student can take that count back.
               grand_total = 0

               included = False

            Else
               screen_type = drStr(dr, "Screening_Type").ToUpper

               ' Only SPINAL rows are tallied; any other screening type can only mark a new
               ' student as pending not screened.
               Select Case screen_type
                  Case "SPINAL"
                     '*******************************************************************************************
                     '* The first screening event has to be found, nothing can be automatically skipped until
                     '*   then.  However, if we run into an event and we already found the first event, then
                     '*   we can skip this record.
                     '*******************************************************************************************
                     If prev_key <> drInt(dr, "Student_Key") Then
                        included = False
                        rescreened = False
                     Else
                        ' Example: a student has an N/A row, then a SPINAL row. The N/A row adds 1
                        ' to slot 5, grand_total becomes -1 here and slot 3 gains 1. The SPINAL
                        ' row is tallied as screened, and the post after the tally adds -1 to slot
                        ' 5, so the not-screened count nets to 0.
                        If Not included Then grand_total -= 1        'subtract the KP Rescreen on the 1st screening record

                        If Not rescreened Then
                           '*******************************************************************************************
                           '* Included was turned off so either first screening or all records for a no event value
                           '*    (which should always be a 1st screening), set this to indicate that we are 
                           '*    following through with an event.  We have to subtract 1 in case
                           '*    all rows were the result of "no event" so the qualifying records should be part
                           '*    of that total, don't count them again.
                           '*******************************************************************************************
                           data_vec(pos + 3) += 1                    'bump rescreened row

                        End If
                        ' Limits each student to one rescreened count per block, however many
                        ' further SPINAL rows follow.
                        rescreened = True
                     End If

                     ' Only the first SPINAL row of a student reaches the tally; later rows find
                     ' included already True and can only affect slot 3.
                     If Not included Then
                        included = True

                        '*******************************************************************************************
                        '* Place totals in array counters for each event record that shows up, there may actually
                        '*   be multiples for kinder and kinder rescreans and we will pick them up when we run
                        '*   into them.
                        '*******************************************************************************************
                        If String.Compare(drStr(dr, "Screening_Measure").Replace("+", ""), "Prior Treatment", True) = 0 Then
                           ' Plus signs are removed and the measure is compared ignoring case.
                           ' Prior Treatment rows are not counted as screened or referred.
                           data_vec(pos + 2) += 1                    'bump prior treatment row

                        Else
                           data_vec(pos + 1) += 1                    'bump screened row

                           ' A referred row also adds one diagnosis count and at most one
                           ' treatment count.
                           If drBool(dr, "Referred") Then
                              data_vec(pos + 4) += 1                 'Bump referred row

                              '*******************************************************************************************
                              '* Find the referral cause and tally the total
                              '*******************************************************************************************
                              condition_type = drStr(dr, "Under_Care").ToUpper

                              Select Case condition_type
                                 Case "SCOLIOSIS" : cond_pos = 7
                                 Case "KYPHOSIS"  : cond_pos = 8
                                 Case "OTHER"     : cond_pos = 9
                                 Case "NORMAL"    : cond_pos = 6
                                 ' Any Under_Care value outside the four named ones counts as
                                 ' results unavailable (slot 14).
                                 Case Else        : cond_pos = 14
                              End Select

                              data_vec(pos + cond_pos) += 1          'Bump diagnosis row

                              ' -1 marks no match, so a Condition outside the listed values adds
                              ' nothing to slots 10..13.
                              cond_pos = -1
                              condition_type = drStr(dr, "Condition").ToUpper
                              Select Case condition_type
                                 Case "OBSERVATION", "OBSERVAT" : cond_pos = 10
                                 Case "BRACING"   : cond_pos = 11
                                 Case "SURGERY"   : cond_pos = 12
                                 Case "OTHER"     : cond_pos = 13
                              End Select
                              If cond_pos <> -1 Then
                                 data_vec(pos + cond_pos) += 1       'Bump treatment row
                              End If
                           End If
                        End If
                     End If

                     ' Posts any pending count. After a cancelled count, grand_total is -1 here,
                     ' which takes back the earlier slot 5 entry.
                     data_vec(pos + 5) += grand_total        'assign total numbers to the Group Total row
                     grand_total = 0

                     included = True

                  ' A non-SPINAL row adds one pending not-screened count only on a student's first
                  ' row; further rows of that student change nothing.
                  Case Else
                     If prev_key <> drInt(dr, "Student_Key") Then
                        included = False
                        grand_total += 1
                     End If
               End Select
            End If

            ' Updated after every row, so the same-student tests compare only with the row just
            ' before; a student's rows are seen as related only when adjacent.
            prev_key = drInt(dr, "Student_Key")
         End While

         '*******************************************************************************************
         '* Add up the Total Group for all summaries
         '*******************************************************************************************
         For grade_num = 1 To 14
            ' grade_num is reused here as the slot number 1..14.
            grand_total = 0

            ' 15 * 31 = 465 is the start of the last M block, so the step visits all 32 blocks.
            ' e.g. the referred total is data_vec(4) + data_vec(19) + ... + data_vec(469).
            For pos = 0 To 15 * 31 Step 15
               grand_total += data_vec(pos + grade_num)
            Next
            ' The totals block starts at 480; its label slot stays 0 because slot 0 is never
            ' summed.
            data_vec(480 + grade_num) = grand_total
         Next
CleanUp:
      Catch ex As Exception
         ' Errors are passed to Err_Hndler with the user-cancel flag; Finally closes the reader
         ' either way.
         Err_Hndler(ex, ReportData.UserCancelled, "RptSpinalSumryTX:DataInitialize")
      Finally
         DB_Access.CloseDataReader(dr)
      End Try

      '***************************************************************************************************
      '* Setup up View for Detail records - Sort not needed for this report.
      '* When No records are found to print, then Back-up code chain exits when View is NULL, so it is
      '*   very important for a blank row of data to be sent back.
      '***************************************************************************************************
      Str_SQL = "Select top 33 Student_Key From Students"

      ' The content of these rows is never read. They only give Detail_Format 33 passes (row_idx
      ' 0..32), one per block plus one for the totals.
      dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, Str_SQL)
   End Sub

   '*******************************************************************************************
   '* Extract totals to identify corressponding order into final report and then merge into 
   '*    final display array.
   '*******************************************************************************************
   Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
      ' Static locals keep their values between Format calls on this instance, so row_idx counts
      ' passes and selects the block.
      Static row_idx As Integer = 0
      Static last_year As Integer
      Static tot_pos As Integer
      Dim pos As Integer
      Dim grade As String

      Try
         ' Computed once: the current year, minus one when today's month is earlier than the month
         ' of NA_Globals.StartDate.
         If last_year = 0 Then
            last_year = DateTime.Today.Year
            If DateTime.Today.Month < NA_Globals.StartDate.Month Then
               last_year -= 1
            End If
         End If

         '*******************************************************************************************
         '* Extract first set of data structured to allow merging even if all grades are not present,
         '*   total rows have been pre-calculated.
         '*******************************************************************************************
         If row_idx > 32 Then
            'do nothing
            StopReading = True
            ' A pass beyond the totals row sets StopReading and prints the section without
            ' refilling the boxes.
            Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

         Else
            ' Pass n reads the block at n*15. Even passes read the first block of a pair, odd
            ' passes the M block; e.g. pass 7 reads 105, the M block for grade 0 or age 7.
            pos = row_idx * 15

            ' Pass 32 reads block 480, the totals summed at the end of DataInitialize, and labels
            ' it in bold.
            If row_idx = 32 Then
               '*******************************************************************************************
               '*  Print the total row finally
               '*******************************************************************************************
               Dim FntSt As New Font(txt_Grade.Font, FontStyle.Bold)
               txt_Grade.Text = "Total:"
               txt_Grade.Font = FntSt

            Else
               ' A block whose label slot is 0 and that holds no counts prints as an empty section.
               If data_vec(pos) = 0 AndAlso Not BlockHasCounts(pos) Then
                  'do nothing
                  Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
                  ' Exit Sub still runs Finally, so row_idx advances and the next pass reads the
                  ' next block.
                  Exit Sub

               Else
                  If rptNo = 0 Then
                     ' The ordinal suffixes are stripped from the Convert_Grade text and a G is
                     ' added; an empty result prints as G?.
                     grade = Convert_Grade(data_vec(pos)).Trim

                     If grade.Length = 0 Then
                        grade = "?"
                     Else
                        grade = grade.Replace("st", "").Replace("nd", "").Replace("rd", "").Replace("th", "")
                     End If

                     grade = "G" & grade
                  Else
                     ' Age rows print as A plus the stored age, e.g. A8.
                     grade = "A" & data_vec(pos).ToString
                  End If

                  ' The pass parity, not the data, picks the gender letter. This matches the block
                  ' order: F for the first block of a pair, M for the second.
                  If row_idx Mod 2 = 0 Then
                     grade &= "F"
                  Else
                     grade &= "M"
                  End If

                  txt_Grade.Text = grade
               End If
            End If

            '*******************************************************************************************
            '* Calculate Prior_Treatment cell text
            '*******************************************************************************************
            txt_PriorTreatment.Text = data_vec(pos + 2).ToString("#,###,##0")
            data_vec(tot_pos + 2) += data_vec(pos + 2)

            ' The format prints thousands separators and at least one digit, so an empty slot
            ' shows 0.
            txt_Screened.Text = data_vec(pos + 1).ToString("#,###,##0")
            data_vec(tot_pos + 1) += data_vec(pos + 1)

            txt_Rescreened.Text = data_vec(pos + 3).ToString("#,###,##0")
            data_vec(tot_pos + 3) += data_vec(pos + 3)

            txt_Referred.Text = data_vec(pos + 4).ToString("#,###,##0")
            data_vec(tot_pos + 4) += data_vec(pos + 4)

            ' Page order differs from slot order: Not Screened (slot 5) sits between Referred and
            ' Normal, and Prior Treatment (slot 2) sits left of Screened (slot 1).
            txt_NotScreened.Text = data_vec(pos + 5).ToString("#,###,##0")
            data_vec(tot_pos + 5) += data_vec(pos + 5)

            txt_Normal.Text = data_vec(pos + 6).ToString("#,###,##0")
            data_vec(tot_pos + 6) += data_vec(pos + 6)

            txt_Scoliosis.Text = data_vec(pos + 7).ToString("#,###,##0")
            data_vec(tot_pos + 7) += data_vec(pos + 7)

            txt_Kyphosis.Text = data_vec(pos + 8).ToString("#,###,##0")
            data_vec(tot_pos + 8) += data_vec(pos + 8)

            txt_DiagOther.Text = data_vec(pos + 9).ToString("#,###,##0")
            data_vec(tot_pos + 9) += data_vec(pos + 9)

            txt_Observation.Text = data_vec(pos + 10).ToString("#,###,##0")
            data_vec(tot_pos + 10) += data_vec(pos + 10)

            txt_Bracing.Text = data_vec(pos + 11).ToString("#,###,##0")
            data_vec(tot_pos + 11) += data_vec(pos + 11)

            txt_Surgery.Text = data_vec(pos + 12).ToString("#,###,##0")
            data_vec(tot_pos + 12) += data_vec(pos + 12)

            txt_TreatmentOther.Text = data_vec(pos + 13).ToString("#,###,##0")
            data_vec(tot_pos + 13) += data_vec(pos + 13)

            txt_ResultsUnavail.Text = data_vec(pos + 14).ToString("#,###,##0")
            data_vec(tot_pos + 14) += data_vec(pos + 14)
         End If

      Catch ex As Exception
         ' A failure in one pass is reported under the Format tag, and Finally still advances
         ' row_idx.
         Err_Hndler(ex, ReportData.UserCancelled, "RptSpinalSumryTX:Format")
      Finally
         row_idx += 1
      End Try
   End Sub

   ''' <summary>
   ''' True when any of slots 1..14 of the block starting at pos is non-zero.
   ''' </summary>
   Private Function BlockHasCounts(ByVal pos As Integer) As Boolean
      ' Slot 0 is left out because it holds the label, which is 0 both for an unused block and for
      ' a grade 0 block.
      For i As Integer = 1 To 14
         If data_vec(pos + i) <> 0 Then Return True
      Next
      Return False
   End Function
End Class
