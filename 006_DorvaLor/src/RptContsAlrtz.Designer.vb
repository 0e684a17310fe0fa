<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptContsAlrtz
    Inherits NABaseRpt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptContsAlrtz))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Name = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.SubRptContacts = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.txt_Alerts = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.lbl_footnote = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Alerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_footnote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lin_Header2, Me.lbl_Hdr2, Me.lbl_Hdr5, Me.lbl_Hdr6})
        Me.PageHeader.Height = 1.010417!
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
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = ""
        Me.lbl_Hdr1.Text = "Student Name"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 1.5625!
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
        Me.lin_Header2.Height = 0!
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.0!
        Me.lin_Header2.Width = 7.375!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.4375!
        Me.lin_Header2.Y1 = 1.0!
        Me.lin_Header2.Y2 = 1.0!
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
        Me.lbl_Hdr2.Left = 2.0625!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = ""
        Me.lbl_Hdr2.Text = "Contact Name"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 1.4375!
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
        Me.lbl_Hdr5.Left = 4.75!
        Me.lbl_Hdr5.MultiLine = False
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = ""
        Me.lbl_Hdr5.Text = "Phone #s"
        Me.lbl_Hdr5.Top = 0.8125!
        Me.lbl_Hdr5.Width = 1.4375!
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
        Me.lbl_Hdr6.Left = 6.5!
        Me.lbl_Hdr6.MultiLine = False
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = ""
        Me.lbl_Hdr6.Text = "Type"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.9375!
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Name, Me.lbl_Hdr4, Me.SubRptContacts, Me.txt_Alerts})
        Me.Detail.Height = 0.5625!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txt_Name
        '
        Me.txt_Name.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Name.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Name.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Name.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Name.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Height = 0.188!
        Me.txt_Name.Left = 0.0625!
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Style = "font-weight: normal; vertical-align: top; "
        Me.txt_Name.Text = Nothing
        Me.txt_Name.Top = 0.0625!
        Me.txt_Name.Width = 1.938!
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
        Me.lbl_Hdr4.Left = 1.3125!
        Me.lbl_Hdr4.MultiLine = False
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: right; font-weight: bold; "
        Me.lbl_Hdr4.Text = "Alerts"
        Me.lbl_Hdr4.Top = 0.3125!
        Me.lbl_Hdr4.Width = 0.6875!
        '
        'SubRptContacts
        '
        Me.SubRptContacts.Border.BottomColor = System.Drawing.Color.Black
        Me.SubRptContacts.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptContacts.Border.LeftColor = System.Drawing.Color.Black
        Me.SubRptContacts.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptContacts.Border.RightColor = System.Drawing.Color.Black
        Me.SubRptContacts.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptContacts.Border.TopColor = System.Drawing.Color.Black
        Me.SubRptContacts.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubRptContacts.CloseBorder = False
        Me.SubRptContacts.Height = 0.1875!
        Me.SubRptContacts.Left = 2.0625!
        Me.SubRptContacts.Name = "SubRptContacts"
        Me.SubRptContacts.Report = Nothing
        Me.SubRptContacts.ReportName = "SubRptContacts"
        Me.SubRptContacts.Top = 0.0625!
        Me.SubRptContacts.Width = 5.375!
        '
        'txt_Alerts
        '
        Me.txt_Alerts.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Alerts.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Alerts.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Alerts.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Alerts.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Alerts.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Alerts.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Alerts.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Alerts.Height = 0.1875!
        Me.txt_Alerts.Left = 2.0625!
        Me.txt_Alerts.Name = "txt_Alerts"
        Me.txt_Alerts.Style = "font-weight: normal; vertical-align: bottom; "
        Me.txt_Alerts.Text = Nothing
        Me.txt_Alerts.Top = 0.3125!
        Me.txt_Alerts.Width = 5.375!
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_footnote, Me.Line1})
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'lbl_footnote
        '
        Me.lbl_footnote.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_footnote.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_footnote.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_footnote.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_footnote.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_footnote.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_footnote.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_footnote.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_footnote.Height = 0.1875!
        Me.lbl_footnote.HyperLink = Nothing
        Me.lbl_footnote.Left = 2.0!
        Me.lbl_footnote.Name = "lbl_footnote"
        Me.lbl_footnote.Style = "font-size: 8pt; "
        Me.lbl_footnote.Text = "* = Lives with"
        Me.lbl_footnote.Top = 0.0625!
        Me.lbl_footnote.Width = 1.25!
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
        Me.Line1.Top = 0.0!
        Me.Line1.Width = 7.375!
        Me.Line1.X1 = 0.0625!
        Me.Line1.X2 = 7.4375!
        Me.Line1.Y1 = 0.0!
        Me.Line1.Y2 = 0.0!
        '
        'RptContsAlrtz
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
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-" &
            "size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Hea" &
            "ding2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Alerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_footnote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_footnote As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents SubRptContacts As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_Alerts As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
