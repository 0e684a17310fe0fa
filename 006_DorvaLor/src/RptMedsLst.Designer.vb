''' <summary>
'''Summary description for RptMedsLst.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptMedsLst
    Inherits NABaseRpt
    Private ARcomponents As System.ComponentModel.IContainer

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Reliability", "CA2000:DisposeObjectsBeforeLosingScope")> _
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            If ARcomponents IsNot Nothing Then ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptMedsLst))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudID = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudName = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.RptSubMeds = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_DOB = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Gender = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Medicaid_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Lin_Medicaid = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lin_Divider = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Medicaid_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7708333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_Dtl4, Me.lbl_Dtl5, Me.lbl_StudID, Me.lbl_StudName, Me.RptSubMeds, Me.lbl_DOB, Me.lbl_Gender, Me.lbl_Medicaid_Hdr, Me.Lin_Medicaid, Me.lin_Divider})
        Me.Detail.Height = 1.125!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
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
        Me.lbl_Dtl1.Top = 0.25!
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
        Me.lbl_Dtl2.Top = 0.0625!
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
        Me.lbl_Dtl4.Top = 0.0625!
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
        Me.lbl_Dtl5.Top = 0.25!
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
        Me.lbl_StudID.Top = 0.25!
        Me.lbl_StudID.Width = 1.125!
        '
        'lbl_StudName
        '
        Me.lbl_StudName.Height = 0.1875!
        Me.lbl_StudName.HyperLink = Nothing
        Me.lbl_StudName.Left = 1.25!
        Me.lbl_StudName.MultiLine = False
        Me.lbl_StudName.Name = "lbl_StudName"
        Me.lbl_StudName.Style = "text-decoration: underline"
        Me.lbl_StudName.Text = Nothing
        Me.lbl_StudName.Top = 0.0625!
        Me.lbl_StudName.Width = 2.75!
        '
        'RptSubMeds
        '
        Me.RptSubMeds.CloseBorder = False
        Me.RptSubMeds.Height = 0.1875!
        Me.RptSubMeds.Left = 0.0625!
        Me.RptSubMeds.Name = "RptSubMeds"
        Me.RptSubMeds.Report = Nothing
        Me.RptSubMeds.Top = 0.8125!
        Me.RptSubMeds.Width = 7.3125!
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
        Me.lbl_DOB.Top = 0.0625!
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
        Me.lbl_Gender.Top = 0.25!
        Me.lbl_Gender.Width = 1.6875!
        '
        'lbl_Medicaid_Hdr
        '
        Me.lbl_Medicaid_Hdr.Height = 0.1875!
        Me.lbl_Medicaid_Hdr.HyperLink = Nothing
        Me.lbl_Medicaid_Hdr.Left = 0.0625!
        Me.lbl_Medicaid_Hdr.MultiLine = False
        Me.lbl_Medicaid_Hdr.Name = "lbl_Medicaid_Hdr"
        Me.lbl_Medicaid_Hdr.Style = "text-align: left; vertical-align: bottom"
        Me.lbl_Medicaid_Hdr.Text = "        Date             Code          Units               Date             Code          U" &
    "nits               Date             Code          Units     "
        Me.lbl_Medicaid_Hdr.Top = 0.5625!
        Me.lbl_Medicaid_Hdr.Width = 7.3125!
        '
        'Lin_Medicaid
        '
        Me.Lin_Medicaid.Height = 0.0!
        Me.Lin_Medicaid.Left = 0.07291666!
        Me.Lin_Medicaid.LineWeight = 1.0!
        Me.Lin_Medicaid.Name = "Lin_Medicaid"
        Me.Lin_Medicaid.Top = 0.75!
        Me.Lin_Medicaid.Width = 7.302083!
        Me.Lin_Medicaid.X1 = 0.07291666!
        Me.Lin_Medicaid.X2 = 7.375!
        Me.Lin_Medicaid.Y1 = 0.75!
        Me.Lin_Medicaid.Y2 = 0.75!
        '
        'lin_Divider
        '
        Me.lin_Divider.Height = 0.0!
        Me.lin_Divider.Left = 0.07300001!
        Me.lin_Divider.LineWeight = 1.0!
        Me.lin_Divider.Name = "lin_Divider"
        Me.lin_Divider.Top = 1.062!
        Me.lin_Divider.Width = 7.302084!
        Me.lin_Divider.X1 = 0.07300001!
        Me.lin_Divider.X2 = 7.375084!
        Me.lin_Divider.Y1 = 1.062!
        Me.lin_Divider.Y2 = 1.062!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.28125!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptMedsLst
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.75!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.25!
        Me.PageSettings.Margins.Top = 0.75!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: nor" &
            "mal; font-size: 10pt; color: Black", "Normal"))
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
        CType(Me.lbl_Medicaid_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudID As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudName As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents RptSubMeds As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_DOB As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Gender As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Medicaid_Hdr As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Lin_Medicaid As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents lin_Divider As GrapeCity.ActiveReports.SectionReportModel.Line
End Class
