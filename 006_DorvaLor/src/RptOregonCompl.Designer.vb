Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptOregonCompl
	
       Private ARcomponents As System.ComponentModel.IContainer

       Protected Overrides Sub Dispose(ByVal disposing As Boolean)
           If disposing AndAlso ARcomponents IsNot Nothing Then
               ARcomponents.Dispose()
           End If
           MyBase.Dispose(disposing)
       End Sub

#Region "ActiveReport Designer generated code"

       'NOTE: The following procedure is required by the ActiveReports Designer
       'It can be modified using the ActiveReports Designer.
       'Do not modify it using the code editor.
       Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
       Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
       Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
       <System.Diagnostics.DebuggerStepThrough()>
       Private Sub InitializeComponent()
           Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptOregonCompl))
           Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
           Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
           Me.SubRptORImm1 = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
           Me.SubRptORImm2 = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
           Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
           CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
           '
           'PageHeader
           '
           Me.PageHeader.Height = 0.7604167!
           Me.PageHeader.Name = "PageHeader"
           '
           'Detail
           '
           Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.SubRptORImm1, Me.SubRptORImm2})
           Me.Detail.Height = 0.6041667!
           Me.Detail.Name = "Detail"
           '
           'SubRptORImm1
           '
           Me.SubRptORImm1.CloseBorder = False
           Me.SubRptORImm1.Height = 0.1875!
           Me.SubRptORImm1.Left = 0.0625!
           Me.SubRptORImm1.Name = "SubRptORImm1"
           Me.SubRptORImm1.Report = Nothing
           Me.SubRptORImm1.Top = 0.0625!
           Me.SubRptORImm1.Width = 7.375!
           '
           'SubRptORImm2
           '
           Me.SubRptORImm2.CloseBorder = False
           Me.SubRptORImm2.Height = 0.1875!
           Me.SubRptORImm2.Left = 0.0625!
           Me.SubRptORImm2.Name = "SubRptORImm2"
           Me.SubRptORImm2.Report = Nothing
           Me.SubRptORImm2.Top = 0.3125!
           Me.SubRptORImm2.Width = 7.375!
           '
           'PageFooter
           '
           Me.PageFooter.Name = "PageFooter"
           '
           'RptOregonCompl
           '
           Me.MasterReport = False
           Me.PageSettings.Margins.Bottom = 0.75!
           Me.PageSettings.Margins.Left = 0.5!
           Me.PageSettings.Margins.Right = 0.5!
           Me.PageSettings.Margins.Top = 0.75!
           Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
           Me.PageSettings.PaperHeight = 11.0!
           Me.PageSettings.PaperWidth = 8.5!
           Me.PrintWidth = 7.5!
           Me.ScriptLanguage = "VB.NET"
           Me.Sections.Add(Me.PageHeader)
           Me.Sections.Add(Me.Detail)
           Me.Sections.Add(Me.PageFooter)
           Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: nor" & "mal; font-size: 10pt; color: Black", "Normal"))
           Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
           Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & "lic", "Heading2", "Normal"))
           Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
           CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

       End Sub
#End Region
       Friend WithEvents SubRptORImm1 As SubReport
       Friend WithEvents SubRptORImm2 As SubReport
   End Class
