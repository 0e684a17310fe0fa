<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptNicNocDtl
    Inherits NABaseSubRpt

  Private ARcomponents As System.ComponentModel.IContainer
  Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
  Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
  Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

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

    'NOTE: The following procedure is required by the designer
    'It can be modified using the designer.  
    'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptNicNocDtl))
    Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
    Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
    Me.Txt_NicNoc = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
    CType(Me.Txt_NicNoc, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    '
    'PageHeader
    '
    Me.PageHeader.Height = 0.02083333!
    Me.PageHeader.Name = "PageHeader"
    '
    'Detail
    '
    Me.Detail.ColumnSpacing = 0!
    Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Txt_NicNoc})
    Me.Detail.Height = 0.19!
    Me.Detail.Name = "Detail"
    '
    'Txt_NicNoc
    '
    Me.Txt_NicNoc.Border.BottomColor = System.Drawing.Color.Black
    Me.Txt_NicNoc.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.Txt_NicNoc.Border.LeftColor = System.Drawing.Color.Black
    Me.Txt_NicNoc.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.Txt_NicNoc.Border.RightColor = System.Drawing.Color.Black
    Me.Txt_NicNoc.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.Txt_NicNoc.Border.TopColor = System.Drawing.Color.Black
    Me.Txt_NicNoc.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.Txt_NicNoc.Height = 0.1875!
    Me.Txt_NicNoc.Left = 0.0625!
    Me.Txt_NicNoc.Name = "Txt_NicNoc"
    Me.Txt_NicNoc.Style = ""
    Me.Txt_NicNoc.Text = Nothing
    Me.Txt_NicNoc.Top = 0!
    Me.Txt_NicNoc.Width = 7.35!
    '
    'PageFooter
    '
    Me.PageFooter.Height = 0.02083333!
    Me.PageFooter.Name = "PageFooter"
    '
    'RptNicNocDtl
    '
    Me.MasterReport = False
    Me.PageSettings.PaperHeight = 11.0!
    Me.PageSettings.PaperWidth = 8.5!
    Me.PrintWidth = 7.36!
    Me.ScriptLanguage = "VB.NET"
    Me.Sections.Add(Me.PageHeader)
    Me.Sections.Add(Me.Detail)
    Me.Sections.Add(Me.PageFooter)
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
            "ont-size: 10pt; color: Black; ", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic; ", "Heading2", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
    CType(Me.Txt_NicNoc, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

  End Sub
  Friend WithEvents Txt_NicNoc As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
