'''<summary>
'''Summary description for RptCntsVisits.
'''</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptCntsVisits

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

#Region " Designer generated code "

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified with the ActiveReports Designer
    'Do not modify it with the VB.NET Editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptCntsVisits))
        Me.PageHeader1 = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail1 = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_School_No = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NumVisits = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NumProcs = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NumMeds = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_VisitTime = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PctVisits = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PctProcs = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PctMeds = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter1 = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_School_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NumVisits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NumProcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NumMeds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_VisitTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PctVisits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PctProcs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PctMeds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader1
        '
        Me.PageHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr8, Me.lin_Header2, Me.lbl_Hdr7, Me.lbl_Hdr9, Me.lbl_Hdr10})
        Me.PageHeader1.Height = 1.010417!
        Me.PageHeader1.Name = "PageHeader1"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: right; "
        Me.lbl_Hdr1.Text = "School"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 0.5!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Height = 0.1875!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 0.625!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "text-align: right; "
        Me.lbl_Hdr2.Text = "Date"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 0.625!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Height = 0.1875!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 1.3125!
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "text-align: right; font-weight: bold; font-size: 9.75pt; "
        Me.lbl_Hdr3.Text = "# Visits "
        Me.lbl_Hdr3.Top = 0.8125!
        Me.lbl_Hdr3.Width = 0.6875!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Height = 0.1875!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 2.875!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: right; font-weight: bold; font-size: 9.75pt; "
        Me.lbl_Hdr4.Text = "# Procedures"
        Me.lbl_Hdr4.Top = 0.8125!
        Me.lbl_Hdr4.Width = 0.9375!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Height = 0.1875!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 4.6875!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: right; font-weight: bold; font-size: 9.75pt; "
        Me.lbl_Hdr5.Text = "# Med Visits"
        Me.lbl_Hdr5.Top = 0.8125!
        Me.lbl_Hdr5.Width = 0.875!
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Height = 0.1875!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 6.4375!
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "text-align: right; "
        Me.lbl_Hdr8.Text = "Students' Time"
        Me.lbl_Hdr8.Top = 0.8125!
        Me.lbl_Hdr8.Width = 1.0!
        '
        'lin_Header2
        '
        Me.lin_Header2.Border.BottomColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.LeftColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.RightColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.TopColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Height = 0.0!
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.0!
        Me.lin_Header2.Width = 7.4375!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.5!
        Me.lin_Header2.Y1 = 1.0!
        Me.lin_Header2.Y2 = 1.0!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Height = 0.1875!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 2.0625!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: right; "
        Me.lbl_Hdr7.Text = "% School"
        Me.lbl_Hdr7.Top = 0.8125!
        Me.lbl_Hdr7.Width = 0.75!
        '
        'lbl_Hdr9
        '
        Me.lbl_Hdr9.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Height = 0.1875!
        Me.lbl_Hdr9.HyperLink = Nothing
        Me.lbl_Hdr9.Left = 3.875!
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Style = "text-align: right; "
        Me.lbl_Hdr9.Text = "% of Visits"
        Me.lbl_Hdr9.Top = 0.8125!
        Me.lbl_Hdr9.Width = 0.75!
        '
        'lbl_Hdr10
        '
        Me.lbl_Hdr10.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr10.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr10.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr10.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr10.Height = 0.1875!
        Me.lbl_Hdr10.HyperLink = Nothing
        Me.lbl_Hdr10.Left = 5.625!
        Me.lbl_Hdr10.Name = "lbl_Hdr10"
        Me.lbl_Hdr10.Style = "text-align: right; "
        Me.lbl_Hdr10.Text = "% of Visits"
        Me.lbl_Hdr10.Top = 0.8125!
        Me.lbl_Hdr10.Width = 0.75!
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_School_No, Me.txt_Date, Me.txt_NumVisits, Me.txt_NumProcs, Me.txt_NumMeds, Me.txt_VisitTime, Me.txt_PctVisits, Me.txt_PctProcs, Me.txt_PctMeds})
        Me.Detail1.Height = 0.2500003!
        Me.Detail1.Name = "Detail1"
        '
        'txt_School_No
        '
        Me.txt_School_No.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_School_No.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_School_No.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_School_No.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_School_No.Border.RightColor = System.Drawing.Color.Black
        Me.txt_School_No.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_School_No.Border.TopColor = System.Drawing.Color.Black
        Me.txt_School_No.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_School_No.CanGrow = False
        Me.txt_School_No.Height = 0.1875!
        Me.txt_School_No.Left = 0.0625!
        Me.txt_School_No.MultiLine = False
        Me.txt_School_No.Name = "txt_School_No"
        Me.txt_School_No.Style = "text-align: right; "
        Me.txt_School_No.Text = Nothing
        Me.txt_School_No.Top = 0.0!
        Me.txt_School_No.Width = 0.5!
        '
        'txt_Date
        '
        Me.txt_Date.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Date.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Date.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Date.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Date.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.CanGrow = False
        Me.txt_Date.Height = 0.1875!
        Me.txt_Date.Left = 0.625!
        Me.txt_Date.MultiLine = False
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Style = "text-align: right; "
        Me.txt_Date.Text = Nothing
        Me.txt_Date.Top = 0.0!
        Me.txt_Date.Width = 0.625!
        '
        'txt_NumVisits
        '
        Me.txt_NumVisits.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_NumVisits.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumVisits.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_NumVisits.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumVisits.Border.RightColor = System.Drawing.Color.Black
        Me.txt_NumVisits.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumVisits.Border.TopColor = System.Drawing.Color.Black
        Me.txt_NumVisits.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumVisits.CanGrow = False
        Me.txt_NumVisits.Height = 0.1875!
        Me.txt_NumVisits.Left = 1.3125!
        Me.txt_NumVisits.MultiLine = False
        Me.txt_NumVisits.Name = "txt_NumVisits"
        Me.txt_NumVisits.Style = "text-align: right; font-weight: bold; font-size: 9.75pt; "
        Me.txt_NumVisits.Text = Nothing
        Me.txt_NumVisits.Top = 0.0!
        Me.txt_NumVisits.Width = 0.6875!
        '
        'txt_NumProcs
        '
        Me.txt_NumProcs.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_NumProcs.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumProcs.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_NumProcs.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumProcs.Border.RightColor = System.Drawing.Color.Black
        Me.txt_NumProcs.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumProcs.Border.TopColor = System.Drawing.Color.Black
        Me.txt_NumProcs.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumProcs.CanGrow = False
        Me.txt_NumProcs.Height = 0.1875!
        Me.txt_NumProcs.Left = 2.9375!
        Me.txt_NumProcs.MultiLine = False
        Me.txt_NumProcs.Name = "txt_NumProcs"
        Me.txt_NumProcs.Style = "text-align: right; font-weight: bold; font-size: 9.75pt; "
        Me.txt_NumProcs.Text = Nothing
        Me.txt_NumProcs.Top = 0.0!
        Me.txt_NumProcs.Width = 0.875!
        '
        'txt_NumMeds
        '
        Me.txt_NumMeds.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_NumMeds.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumMeds.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_NumMeds.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumMeds.Border.RightColor = System.Drawing.Color.Black
        Me.txt_NumMeds.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumMeds.Border.TopColor = System.Drawing.Color.Black
        Me.txt_NumMeds.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumMeds.CanGrow = False
        Me.txt_NumMeds.Height = 0.1875!
        Me.txt_NumMeds.Left = 4.6875!
        Me.txt_NumMeds.MultiLine = False
        Me.txt_NumMeds.Name = "txt_NumMeds"
        Me.txt_NumMeds.Style = "text-align: right; font-weight: bold; font-size: 9.75pt; "
        Me.txt_NumMeds.Text = Nothing
        Me.txt_NumMeds.Top = 0.0!
        Me.txt_NumMeds.Width = 0.875!
        '
        'txt_VisitTime
        '
        Me.txt_VisitTime.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_VisitTime.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_VisitTime.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_VisitTime.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_VisitTime.Border.RightColor = System.Drawing.Color.Black
        Me.txt_VisitTime.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_VisitTime.Border.TopColor = System.Drawing.Color.Black
        Me.txt_VisitTime.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_VisitTime.CanGrow = False
        Me.txt_VisitTime.Height = 0.1875!
        Me.txt_VisitTime.Left = 6.4375!
        Me.txt_VisitTime.MultiLine = False
        Me.txt_VisitTime.Name = "txt_VisitTime"
        Me.txt_VisitTime.Style = "text-align: right; "
        Me.txt_VisitTime.Text = Nothing
        Me.txt_VisitTime.Top = 0.0!
        Me.txt_VisitTime.Width = 1.0!
        '
        'txt_PctVisits
        '
        Me.txt_PctVisits.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_PctVisits.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctVisits.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_PctVisits.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctVisits.Border.RightColor = System.Drawing.Color.Black
        Me.txt_PctVisits.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctVisits.Border.TopColor = System.Drawing.Color.Black
        Me.txt_PctVisits.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctVisits.CanGrow = False
        Me.txt_PctVisits.Height = 0.1875!
        Me.txt_PctVisits.Left = 2.0625!
        Me.txt_PctVisits.MultiLine = False
        Me.txt_PctVisits.Name = "txt_PctVisits"
        Me.txt_PctVisits.Style = "text-align: right; "
        Me.txt_PctVisits.Text = Nothing
        Me.txt_PctVisits.Top = 0.0!
        Me.txt_PctVisits.Width = 0.75!
        '
        'txt_PctProcs
        '
        Me.txt_PctProcs.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_PctProcs.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctProcs.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_PctProcs.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctProcs.Border.RightColor = System.Drawing.Color.Black
        Me.txt_PctProcs.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctProcs.Border.TopColor = System.Drawing.Color.Black
        Me.txt_PctProcs.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctProcs.CanGrow = False
        Me.txt_PctProcs.Height = 0.1875!
        Me.txt_PctProcs.Left = 3.875!
        Me.txt_PctProcs.MultiLine = False
        Me.txt_PctProcs.Name = "txt_PctProcs"
        Me.txt_PctProcs.Style = "text-align: right; "
        Me.txt_PctProcs.Text = Nothing
        Me.txt_PctProcs.Top = 0.0!
        Me.txt_PctProcs.Width = 0.75!
        '
        'txt_PctMeds
        '
        Me.txt_PctMeds.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_PctMeds.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctMeds.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_PctMeds.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctMeds.Border.RightColor = System.Drawing.Color.Black
        Me.txt_PctMeds.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctMeds.Border.TopColor = System.Drawing.Color.Black
        Me.txt_PctMeds.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_PctMeds.CanGrow = False
        Me.txt_PctMeds.Height = 0.1875!
        Me.txt_PctMeds.Left = 5.625!
        Me.txt_PctMeds.MultiLine = False
        Me.txt_PctMeds.Name = "txt_PctMeds"
        Me.txt_PctMeds.Style = "text-align: right; "
        Me.txt_PctMeds.Text = Nothing
        Me.txt_PctMeds.Top = 0.0!
        Me.txt_PctMeds.Width = 0.75!
        '
        'PageFooter1
        '
        Me.PageFooter1.Height = 0.25!
        Me.PageFooter1.Name = "PageFooter1"
        '
        'RptCntsVisits
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.PageFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
                "ont-size: 10pt; color: Black; ddo-char-set: 204; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; " &
                "", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_School_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NumVisits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NumProcs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NumMeds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_VisitTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PctVisits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PctProcs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PctMeds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

    Private WithEvents PageHeader1 As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail1 As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter1 As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_School_No As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NumVisits As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NumProcs As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NumMeds As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_VisitTime As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_PctVisits As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_PctProcs As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_PctMeds As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr10 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
