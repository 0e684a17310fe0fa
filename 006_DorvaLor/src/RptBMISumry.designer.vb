''' <summary>
''' Summary description for RptBMISumry.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptBMISumry
    Inherits NABaseRpt

    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptBMISumry))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_00_05_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_05_10_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_10_25_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_25_75_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_75_90_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_90_95_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_95_100_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.txt_NotScreened_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Total = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NotScreened_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_95_100_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_90_95_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_75_90_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_25_75_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_10_25_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_05_10_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_00_05_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_00_05_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_05_10_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_10_25_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_25_75_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_75_90_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_90_95_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_95_100_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotScreened_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Total, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotScreened_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_95_100_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_90_95_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_75_90_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_25_75_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_10_25_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_05_10_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_00_05_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr9, Me.lbl_Hdr10, Me.lbl_Hdr7, Me.lbl_Hdr8, Me.lbl_Hdr11, Me.Label1, Me.Line1})
        Me.PageHeader.Height = 1.302083!
        Me.PageHeader.Name = "PageHeader"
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
        Me.lbl_Hdr1.Height = 0.375!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.1875!
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr1.Text = "Grade/ Gender"
        Me.lbl_Hdr1.Top = 0.875!
        Me.lbl_Hdr1.Width = 0.5625!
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
        Me.lbl_Hdr2.Left = 0.8125!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "text-align: right; background-color: MistyRose; vertical-align: bottom; "
        Me.lbl_Hdr2.Text = "0 - 5"
        Me.lbl_Hdr2.Top = 1.0625!
        Me.lbl_Hdr2.Width = 0.9375!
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
        Me.lbl_Hdr4.Left = 1.875!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: right; background-color: Moccasin; vertical-align: bottom; "
        Me.lbl_Hdr4.Text = "5+ - 10"
        Me.lbl_Hdr4.Top = 1.0625!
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
        Me.lbl_Hdr5.Left = 2.9375!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: right; background-color: LemonChiffon; vertical-align: bottom; "
        Me.lbl_Hdr5.Text = "10+ - 25"
        Me.lbl_Hdr5.Top = 1.0625!
        Me.lbl_Hdr5.Width = 0.875!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Height = 0.1875!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.0!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: right; background-color: Honeydew; vertical-align: bottom; "
        Me.lbl_Hdr6.Text = "25+ - 75"
        Me.lbl_Hdr6.Top = 1.0625!
        Me.lbl_Hdr6.Width = 0.875!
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
        Me.lbl_Hdr9.Height = 0.188!
        Me.lbl_Hdr9.HyperLink = Nothing
        Me.lbl_Hdr9.Left = 6.125!
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Style = "text-align: right; background-color: Moccasin; vertical-align: bottom; "
        Me.lbl_Hdr9.Text = "90+ - 95"
        Me.lbl_Hdr9.Top = 1.0625!
        Me.lbl_Hdr9.Width = 0.9!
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
        Me.lbl_Hdr10.Left = 7.1875!
        Me.lbl_Hdr10.Name = "lbl_Hdr10"
        Me.lbl_Hdr10.Style = "text-align: right; background-color: MistyRose; vertical-align: bottom; "
        Me.lbl_Hdr10.Text = "95+"
        Me.lbl_Hdr10.Top = 1.0625!
        Me.lbl_Hdr10.Width = 0.875!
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
        Me.lbl_Hdr7.Left = 9.3125!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: right; vertical-align: bottom; "
        Me.lbl_Hdr7.Text = "Total #"
        Me.lbl_Hdr7.Top = 1.0625!
        Me.lbl_Hdr7.Width = 0.625!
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
        Me.lbl_Hdr8.Height = 0.188!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 5.0625!
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "text-align: right; background-color: LemonChiffon; vertical-align: bottom; "
        Me.lbl_Hdr8.Text = "75+ - 90"
        Me.lbl_Hdr8.Top = 1.0625!
        Me.lbl_Hdr8.Width = 0.9!
        '
        'lbl_Hdr11
        '
        Me.lbl_Hdr11.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr11.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr11.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr11.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr11.Height = 0.1875!
        Me.lbl_Hdr11.HyperLink = Nothing
        Me.lbl_Hdr11.Left = 8.25!
        Me.lbl_Hdr11.Name = "lbl_Hdr11"
        Me.lbl_Hdr11.Style = "text-align: right; vertical-align: bottom; "
        Me.lbl_Hdr11.Text = "Not Scrn'd"
        Me.lbl_Hdr11.Top = 1.0625!
        Me.lbl_Hdr11.Width = 0.875!
        '
        'Label1
        '
        Me.Label1.Border.BottomColor = System.Drawing.Color.Black
        Me.Label1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.LeftColor = System.Drawing.Color.Black
        Me.Label1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.RightColor = System.Drawing.Color.Black
        Me.Label1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.TopColor = System.Drawing.Color.Black
        Me.Label1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.875!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: center; vertical-align: bottom; "
        Me.Label1.Text = "The two numbers in each column represent the number of students and the percentile" &
    " of the total on that row."
        Me.Label1.Top = 0.875!
        Me.Label1.Width = 8.25!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_00_05_Num, Me.txt_05_10_Num, Me.txt_10_25_Num, Me.txt_25_75_Num, Me.txt_75_90_Num, Me.txt_90_95_Num, Me.txt_95_100_Num, Me.Line2, Me.txt_NotScreened_Num, Me.txt_Total, Me.txt_NotScreened_Pct, Me.txt_95_100_Pct, Me.txt_90_95_Pct, Me.txt_75_90_Pct, Me.txt_25_75_Pct, Me.txt_10_25_Pct, Me.txt_05_10_Pct, Me.txt_00_05_Pct})
        Me.Detail.Height = 0.2708333!
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 0.0!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: right; "
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.75!
        '
        'txt_00_05_Num
        '
        Me.txt_00_05_Num.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_00_05_Num.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_00_05_Num.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_00_05_Num.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_00_05_Num.Border.RightColor = System.Drawing.Color.Black
        Me.txt_00_05_Num.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_00_05_Num.Border.TopColor = System.Drawing.Color.Black
        Me.txt_00_05_Num.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_00_05_Num.CanGrow = False
        Me.txt_00_05_Num.Height = 0.188!
        Me.txt_00_05_Num.Left = 0.8125!
        Me.txt_00_05_Num.MultiLine = False
        Me.txt_00_05_Num.Name = "txt_00_05_Num"
        Me.txt_00_05_Num.Style = "text-align: right; background-color: MistyRose; "
        Me.txt_00_05_Num.Text = Nothing
        Me.txt_00_05_Num.Top = 0.0625!
        Me.txt_00_05_Num.Width = 0.425!
        '
        'txt_05_10_Num
        '
        Me.txt_05_10_Num.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_05_10_Num.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05_10_Num.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_05_10_Num.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05_10_Num.Border.RightColor = System.Drawing.Color.Black
        Me.txt_05_10_Num.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05_10_Num.Border.TopColor = System.Drawing.Color.Black
        Me.txt_05_10_Num.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05_10_Num.CanGrow = False
        Me.txt_05_10_Num.Height = 0.188!
        Me.txt_05_10_Num.Left = 1.875!
        Me.txt_05_10_Num.MultiLine = False
        Me.txt_05_10_Num.Name = "txt_05_10_Num"
        Me.txt_05_10_Num.Style = "text-align: right; background-color: Moccasin; "
        Me.txt_05_10_Num.Text = Nothing
        Me.txt_05_10_Num.Top = 0.0625!
        Me.txt_05_10_Num.Width = 0.425!
        '
        'txt_10_25_Num
        '
        Me.txt_10_25_Num.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_10_25_Num.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_10_25_Num.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_10_25_Num.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_10_25_Num.Border.RightColor = System.Drawing.Color.Black
        Me.txt_10_25_Num.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_10_25_Num.Border.TopColor = System.Drawing.Color.Black
        Me.txt_10_25_Num.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_10_25_Num.CanGrow = False
        Me.txt_10_25_Num.Height = 0.188!
        Me.txt_10_25_Num.Left = 2.9375!
        Me.txt_10_25_Num.MultiLine = False
        Me.txt_10_25_Num.Name = "txt_10_25_Num"
        Me.txt_10_25_Num.Style = "text-align: right; background-color: LemonChiffon; "
        Me.txt_10_25_Num.Text = Nothing
        Me.txt_10_25_Num.Top = 0.0625!
        Me.txt_10_25_Num.Width = 0.425!
        '
        'txt_25_75_Num
        '
        Me.txt_25_75_Num.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_25_75_Num.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25_75_Num.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_25_75_Num.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25_75_Num.Border.RightColor = System.Drawing.Color.Black
        Me.txt_25_75_Num.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25_75_Num.Border.TopColor = System.Drawing.Color.Black
        Me.txt_25_75_Num.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25_75_Num.CanGrow = False
        Me.txt_25_75_Num.Height = 0.188!
        Me.txt_25_75_Num.Left = 4.0!
        Me.txt_25_75_Num.MultiLine = False
        Me.txt_25_75_Num.Name = "txt_25_75_Num"
        Me.txt_25_75_Num.Style = "text-align: right; background-color: Honeydew; "
        Me.txt_25_75_Num.Text = Nothing
        Me.txt_25_75_Num.Top = 0.0625!
        Me.txt_25_75_Num.Width = 0.425!
        '
        'txt_75_90_Num
        '
        Me.txt_75_90_Num.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_75_90_Num.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_75_90_Num.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_75_90_Num.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_75_90_Num.Border.RightColor = System.Drawing.Color.Black
        Me.txt_75_90_Num.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_75_90_Num.Border.TopColor = System.Drawing.Color.Black
        Me.txt_75_90_Num.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_75_90_Num.CanGrow = False
        Me.txt_75_90_Num.Height = 0.188!
        Me.txt_75_90_Num.Left = 5.0625!
        Me.txt_75_90_Num.MultiLine = False
        Me.txt_75_90_Num.Name = "txt_75_90_Num"
        Me.txt_75_90_Num.Style = "text-align: right; background-color: LemonChiffon; "
        Me.txt_75_90_Num.Text = Nothing
        Me.txt_75_90_Num.Top = 0.0625!
        Me.txt_75_90_Num.Width = 0.425!
        '
        'txt_90_95_Num
        '
        Me.txt_90_95_Num.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_90_95_Num.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_90_95_Num.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_90_95_Num.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_90_95_Num.Border.RightColor = System.Drawing.Color.Black
        Me.txt_90_95_Num.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_90_95_Num.Border.TopColor = System.Drawing.Color.Black
        Me.txt_90_95_Num.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_90_95_Num.CanGrow = False
        Me.txt_90_95_Num.Height = 0.188!
        Me.txt_90_95_Num.Left = 6.125!
        Me.txt_90_95_Num.MultiLine = False
        Me.txt_90_95_Num.Name = "txt_90_95_Num"
        Me.txt_90_95_Num.Style = "text-align: right; background-color: Moccasin; "
        Me.txt_90_95_Num.Text = Nothing
        Me.txt_90_95_Num.Top = 0.0625!
        Me.txt_90_95_Num.Width = 0.425!
        '
        'txt_95_100_Num
        '
        Me.txt_95_100_Num.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_95_100_Num.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_95_100_Num.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_95_100_Num.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_95_100_Num.Border.RightColor = System.Drawing.Color.Black
        Me.txt_95_100_Num.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_95_100_Num.Border.TopColor = System.Drawing.Color.Black
        Me.txt_95_100_Num.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_95_100_Num.CanGrow = False
        Me.txt_95_100_Num.Height = 0.188!
        Me.txt_95_100_Num.Left = 7.1875!
        Me.txt_95_100_Num.MultiLine = False
        Me.txt_95_100_Num.Name = "txt_95_100_Num"
        Me.txt_95_100_Num.Style = "text-align: right; background-color: MistyRose; "
        Me.txt_95_100_Num.Text = Nothing
        Me.txt_95_100_Num.Top = 0.0625!
        Me.txt_95_100_Num.Width = 0.425!
        '
        'Line2
        '
        Me.Line2.Border.BottomColor = System.Drawing.Color.Black
        Me.Line2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.LeftColor = System.Drawing.Color.Black
        Me.Line2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.RightColor = System.Drawing.Color.Black
        Me.Line2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.TopColor = System.Drawing.Color.Black
        Me.Line2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line2.Height = 0.3125!
        Me.Line2.Left = 8.1875!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.0!
        Me.Line2.Width = 0.00249958!
        Me.Line2.X1 = 8.1875!
        Me.Line2.X2 = 8.19!
        Me.Line2.Y1 = 0.0!
        Me.Line2.Y2 = 0.3125!
        '
        'txt_NotScreened_Num
        '
        Me.txt_NotScreened_Num.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_NotScreened_Num.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NotScreened_Num.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_NotScreened_Num.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NotScreened_Num.Border.RightColor = System.Drawing.Color.Black
        Me.txt_NotScreened_Num.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NotScreened_Num.Border.TopColor = System.Drawing.Color.Black
        Me.txt_NotScreened_Num.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NotScreened_Num.CanGrow = False
        Me.txt_NotScreened_Num.Height = 0.188!
        Me.txt_NotScreened_Num.Left = 8.25!
        Me.txt_NotScreened_Num.MultiLine = False
        Me.txt_NotScreened_Num.Name = "txt_NotScreened_Num"
        Me.txt_NotScreened_Num.Style = "text-align: right; "
        Me.txt_NotScreened_Num.Text = Nothing
        Me.txt_NotScreened_Num.Top = 0.0625!
        Me.txt_NotScreened_Num.Width = 0.425!
        '
        'txt_Total
        '
        Me.txt_Total.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Total.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Total.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Total.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Total.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Total.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Total.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Total.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Total.CanGrow = False
        Me.txt_Total.Height = 0.1875!
        Me.txt_Total.Left = 9.3125!
        Me.txt_Total.MultiLine = False
        Me.txt_Total.Name = "txt_Total"
        Me.txt_Total.Style = "text-align: right; "
        Me.txt_Total.Text = Nothing
        Me.txt_Total.Top = 0.0625!
        Me.txt_Total.Width = 0.625!
        '
        'txt_NotScreened_Pct
        '
        Me.txt_NotScreened_Pct.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_NotScreened_Pct.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NotScreened_Pct.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_NotScreened_Pct.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NotScreened_Pct.Border.RightColor = System.Drawing.Color.Black
        Me.txt_NotScreened_Pct.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NotScreened_Pct.Border.TopColor = System.Drawing.Color.Black
        Me.txt_NotScreened_Pct.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NotScreened_Pct.CanGrow = False
        Me.txt_NotScreened_Pct.Height = 0.1875!
        Me.txt_NotScreened_Pct.Left = 8.6875!
        Me.txt_NotScreened_Pct.MultiLine = False
        Me.txt_NotScreened_Pct.Name = "txt_NotScreened_Pct"
        Me.txt_NotScreened_Pct.Style = "text-align: right; "
        Me.txt_NotScreened_Pct.Text = Nothing
        Me.txt_NotScreened_Pct.Top = 0.0625!
        Me.txt_NotScreened_Pct.Width = 0.5!
        '
        'txt_95_100_Pct
        '
        Me.txt_95_100_Pct.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_95_100_Pct.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_95_100_Pct.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_95_100_Pct.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_95_100_Pct.Border.RightColor = System.Drawing.Color.Black
        Me.txt_95_100_Pct.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_95_100_Pct.Border.TopColor = System.Drawing.Color.Black
        Me.txt_95_100_Pct.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_95_100_Pct.CanGrow = False
        Me.txt_95_100_Pct.Height = 0.1875!
        Me.txt_95_100_Pct.Left = 7.625!
        Me.txt_95_100_Pct.MultiLine = False
        Me.txt_95_100_Pct.Name = "txt_95_100_Pct"
        Me.txt_95_100_Pct.Style = "text-align: right; background-color: MistyRose; "
        Me.txt_95_100_Pct.Text = Nothing
        Me.txt_95_100_Pct.Top = 0.0625!
        Me.txt_95_100_Pct.Width = 0.5!
        '
        'txt_90_95_Pct
        '
        Me.txt_90_95_Pct.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_90_95_Pct.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_90_95_Pct.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_90_95_Pct.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_90_95_Pct.Border.RightColor = System.Drawing.Color.Black
        Me.txt_90_95_Pct.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_90_95_Pct.Border.TopColor = System.Drawing.Color.Black
        Me.txt_90_95_Pct.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_90_95_Pct.CanGrow = False
        Me.txt_90_95_Pct.Height = 0.1875!
        Me.txt_90_95_Pct.Left = 6.5625!
        Me.txt_90_95_Pct.MultiLine = False
        Me.txt_90_95_Pct.Name = "txt_90_95_Pct"
        Me.txt_90_95_Pct.Style = "text-align: right; background-color: Moccasin; "
        Me.txt_90_95_Pct.Text = Nothing
        Me.txt_90_95_Pct.Top = 0.0625!
        Me.txt_90_95_Pct.Width = 0.5!
        '
        'txt_75_90_Pct
        '
        Me.txt_75_90_Pct.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_75_90_Pct.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_75_90_Pct.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_75_90_Pct.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_75_90_Pct.Border.RightColor = System.Drawing.Color.Black
        Me.txt_75_90_Pct.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_75_90_Pct.Border.TopColor = System.Drawing.Color.Black
        Me.txt_75_90_Pct.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_75_90_Pct.CanGrow = False
        Me.txt_75_90_Pct.Height = 0.1875!
        Me.txt_75_90_Pct.Left = 5.5!
        Me.txt_75_90_Pct.MultiLine = False
        Me.txt_75_90_Pct.Name = "txt_75_90_Pct"
        Me.txt_75_90_Pct.Style = "text-align: right; background-color: LemonChiffon; "
        Me.txt_75_90_Pct.Text = Nothing
        Me.txt_75_90_Pct.Top = 0.0625!
        Me.txt_75_90_Pct.Width = 0.5!
        '
        'txt_25_75_Pct
        '
        Me.txt_25_75_Pct.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_25_75_Pct.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25_75_Pct.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_25_75_Pct.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25_75_Pct.Border.RightColor = System.Drawing.Color.Black
        Me.txt_25_75_Pct.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25_75_Pct.Border.TopColor = System.Drawing.Color.Black
        Me.txt_25_75_Pct.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25_75_Pct.CanGrow = False
        Me.txt_25_75_Pct.Height = 0.1875!
        Me.txt_25_75_Pct.Left = 4.4375!
        Me.txt_25_75_Pct.MultiLine = False
        Me.txt_25_75_Pct.Name = "txt_25_75_Pct"
        Me.txt_25_75_Pct.Style = "text-align: right; background-color: Honeydew; "
        Me.txt_25_75_Pct.Text = Nothing
        Me.txt_25_75_Pct.Top = 0.0625!
        Me.txt_25_75_Pct.Width = 0.5!
        '
        'txt_10_25_Pct
        '
        Me.txt_10_25_Pct.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_10_25_Pct.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_10_25_Pct.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_10_25_Pct.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_10_25_Pct.Border.RightColor = System.Drawing.Color.Black
        Me.txt_10_25_Pct.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_10_25_Pct.Border.TopColor = System.Drawing.Color.Black
        Me.txt_10_25_Pct.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_10_25_Pct.CanGrow = False
        Me.txt_10_25_Pct.Height = 0.1875!
        Me.txt_10_25_Pct.Left = 3.375!
        Me.txt_10_25_Pct.MultiLine = False
        Me.txt_10_25_Pct.Name = "txt_10_25_Pct"
        Me.txt_10_25_Pct.Style = "text-align: right; background-color: LemonChiffon; "
        Me.txt_10_25_Pct.Text = Nothing
        Me.txt_10_25_Pct.Top = 0.0625!
        Me.txt_10_25_Pct.Width = 0.5!
        '
        'txt_05_10_Pct
        '
        Me.txt_05_10_Pct.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_05_10_Pct.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05_10_Pct.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_05_10_Pct.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05_10_Pct.Border.RightColor = System.Drawing.Color.Black
        Me.txt_05_10_Pct.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05_10_Pct.Border.TopColor = System.Drawing.Color.Black
        Me.txt_05_10_Pct.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05_10_Pct.CanGrow = False
        Me.txt_05_10_Pct.Height = 0.1875!
        Me.txt_05_10_Pct.Left = 2.3125!
        Me.txt_05_10_Pct.MultiLine = False
        Me.txt_05_10_Pct.Name = "txt_05_10_Pct"
        Me.txt_05_10_Pct.Style = "text-align: right; background-color: Moccasin; "
        Me.txt_05_10_Pct.Text = Nothing
        Me.txt_05_10_Pct.Top = 0.0625!
        Me.txt_05_10_Pct.Width = 0.5!
        '
        'txt_00_05_Pct
        '
        Me.txt_00_05_Pct.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_00_05_Pct.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_00_05_Pct.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_00_05_Pct.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_00_05_Pct.Border.RightColor = System.Drawing.Color.Black
        Me.txt_00_05_Pct.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_00_05_Pct.Border.TopColor = System.Drawing.Color.Black
        Me.txt_00_05_Pct.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_00_05_Pct.CanGrow = False
        Me.txt_00_05_Pct.Height = 0.1875!
        Me.txt_00_05_Pct.Left = 1.25!
        Me.txt_00_05_Pct.MultiLine = False
        Me.txt_00_05_Pct.Name = "txt_00_05_Pct"
        Me.txt_00_05_Pct.Style = "text-align: right; background-color: MistyRose; "
        Me.txt_00_05_Pct.Text = Nothing
        Me.txt_00_05_Pct.Top = 0.0625!
        Me.txt_00_05_Pct.Width = 0.5!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'Line1
        '
        Me.Line1.Border.BottomColor = System.Drawing.Color.Black
        Me.Line1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.LeftColor = System.Drawing.Color.Black
        Me.Line1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.RightColor = System.Drawing.Color.Black
        Me.Line1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.TopColor = System.Drawing.Color.Black
        Me.Line1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0625!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.25!
        Me.Line1.Width = 9.875!
        Me.Line1.X1 = 0.0625!
        Me.Line1.X2 = 9.9375!
        Me.Line1.Y1 = 1.25!
        Me.Line1.Y2 = 1.25!
        '
        'RptBMISumry
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
            "nt-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_00_05_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_05_10_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_10_25_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_25_75_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_75_90_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_90_95_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_95_100_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotScreened_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Total, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotScreened_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_95_100_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_90_95_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_75_90_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_25_75_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_10_25_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_05_10_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_00_05_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_00_05_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_05_10_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_10_25_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_25_75_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_75_90_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_90_95_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_95_100_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_NotScreened_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Total As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NotScreened_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_95_100_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_90_95_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_75_90_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_25_75_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_10_25_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_05_10_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_00_05_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
End Class
