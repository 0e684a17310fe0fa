<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptGeneric
  Inherits DorvaLor.NABaseRpt

  Private ARcomponents As System.ComponentModel.IContainer

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overloads Overrides Sub Dispose(disposing As Boolean)

    If (disposing) AndAlso (Me.ARcomponents IsNot Nothing) Then
      Me.ARcomponents.Dispose()
    End If

    MyBase.Dispose(disposing)

  End Sub

  'NOTE: The following procedure is required by the ActiveReports Designer
  'It can be modified using the ActiveReports Designer.
  'Do not modify it using the code editor.  Modifications can corrupt the report.
  Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
  Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
  Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptGeneric))
    Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
    Me.lbl_StudentName = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
    Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_Dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_Dtl4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_Dtl5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_StudID = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_StudName = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_DOB = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_Gender = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.SubRptDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
    Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
    CType(Me.lbl_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    '
    'PageHeader
    '
    Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_StudentName})
    Me.PageHeader.Height = 0.7708333!
    Me.PageHeader.Name = "PageHeader"
    '
    'lbl_StudentName
    '
    Me.lbl_StudentName.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_StudentName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudentName.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_StudentName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudentName.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_StudentName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudentName.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_StudentName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudentName.Height = 0.1875!
    Me.lbl_StudentName.HyperLink = Nothing
    Me.lbl_StudentName.Left = 3.625!
    Me.lbl_StudentName.MultiLine = False
    Me.lbl_StudentName.Name = "lbl_StudentName"
    Me.lbl_StudentName.Style = "text-align: center; font-weight: bold; "
    Me.lbl_StudentName.Text = Nothing
    Me.lbl_StudentName.Top = 0.5625!
    Me.lbl_StudentName.Width = 2.1875!
    '
    'Detail
    '
    Me.Detail.ColumnSpacing = 0!
    Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_Dtl4, Me.lbl_Dtl5, Me.lbl_StudID, Me.lbl_StudName, Me.lbl_DOB, Me.lbl_Gender, Me.SubRptDtl})
    Me.Detail.Height = 0.8125!
    Me.Detail.KeepTogether = True
    Me.Detail.Name = "Detail"
    '
    'lbl_Dtl1
    '
    Me.lbl_Dtl1.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_Dtl1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl1.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_Dtl1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl1.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_Dtl1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl1.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_Dtl1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl1.Height = 0.1875!
    Me.lbl_Dtl1.HyperLink = Nothing
    Me.lbl_Dtl1.Left = 0.125!
    Me.lbl_Dtl1.MultiLine = False
    Me.lbl_Dtl1.Name = "lbl_Dtl1"
    Me.lbl_Dtl1.Style = "text-align: right; "
    Me.lbl_Dtl1.Text = "Student ID:"
    Me.lbl_Dtl1.Top = 0.3125!
    Me.lbl_Dtl1.Width = 1.125!
    '
    'lbl_Dtl2
    '
    Me.lbl_Dtl2.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_Dtl2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl2.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_Dtl2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl2.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_Dtl2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl2.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_Dtl2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl2.Height = 0.1875!
    Me.lbl_Dtl2.HyperLink = Nothing
    Me.lbl_Dtl2.Left = 0.125!
    Me.lbl_Dtl2.MultiLine = False
    Me.lbl_Dtl2.Name = "lbl_Dtl2"
    Me.lbl_Dtl2.Style = "text-align: right; "
    Me.lbl_Dtl2.Text = "Student Name:"
    Me.lbl_Dtl2.Top = 0.0625!
    Me.lbl_Dtl2.Width = 1.125!
    '
    'lbl_Dtl4
    '
    Me.lbl_Dtl4.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_Dtl4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl4.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_Dtl4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl4.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_Dtl4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl4.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_Dtl4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl4.Height = 0.1875!
    Me.lbl_Dtl4.HyperLink = Nothing
    Me.lbl_Dtl4.Left = 4.8125!
    Me.lbl_Dtl4.MultiLine = False
    Me.lbl_Dtl4.Name = "lbl_Dtl4"
    Me.lbl_Dtl4.Style = "text-align: right; "
    Me.lbl_Dtl4.Text = "Date of Birth:"
    Me.lbl_Dtl4.Top = 0.0625!
    Me.lbl_Dtl4.Width = 1.125!
    '
    'lbl_Dtl5
    '
    Me.lbl_Dtl5.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_Dtl5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl5.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_Dtl5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl5.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_Dtl5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl5.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_Dtl5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Dtl5.Height = 0.1875!
    Me.lbl_Dtl5.HyperLink = Nothing
    Me.lbl_Dtl5.Left = 4.8125!
    Me.lbl_Dtl5.MultiLine = False
    Me.lbl_Dtl5.Name = "lbl_Dtl5"
    Me.lbl_Dtl5.Style = "text-align: right; "
    Me.lbl_Dtl5.Text = "Gender:"
    Me.lbl_Dtl5.Top = 0.3125!
    Me.lbl_Dtl5.Width = 1.125!
    '
    'lbl_StudID
    '
    Me.lbl_StudID.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_StudID.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudID.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_StudID.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudID.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_StudID.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudID.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_StudID.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudID.Height = 0.1875!
    Me.lbl_StudID.HyperLink = Nothing
    Me.lbl_StudID.Left = 1.3125!
    Me.lbl_StudID.MultiLine = False
    Me.lbl_StudID.Name = "lbl_StudID"
    Me.lbl_StudID.Style = "text-decoration: underline; "
    Me.lbl_StudID.Text = Nothing
    Me.lbl_StudID.Top = 0.3125!
    Me.lbl_StudID.Width = 1.375!
    '
    'lbl_StudName
    '
    Me.lbl_StudName.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_StudName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudName.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_StudName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudName.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_StudName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudName.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_StudName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_StudName.Height = 0.1875!
    Me.lbl_StudName.HyperLink = Nothing
    Me.lbl_StudName.Left = 1.3125!
    Me.lbl_StudName.MultiLine = False
    Me.lbl_StudName.Name = "lbl_StudName"
    Me.lbl_StudName.Style = "text-decoration: underline; "
    Me.lbl_StudName.Text = Nothing
    Me.lbl_StudName.Top = 0.0625!
    Me.lbl_StudName.Width = 3.4375!
    '
    'lbl_DOB
    '
    Me.lbl_DOB.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_DOB.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_DOB.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_DOB.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_DOB.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_DOB.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_DOB.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_DOB.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_DOB.Height = 0.1875!
    Me.lbl_DOB.HyperLink = Nothing
    Me.lbl_DOB.Left = 6.0!
    Me.lbl_DOB.MultiLine = False
    Me.lbl_DOB.Name = "lbl_DOB"
    Me.lbl_DOB.Style = "text-decoration: underline; "
    Me.lbl_DOB.Text = Nothing
    Me.lbl_DOB.Top = 0.0625!
    Me.lbl_DOB.Width = 0.75!
    '
    'lbl_Gender
    '
    Me.lbl_Gender.Border.BottomColor = System.Drawing.Color.Black
    Me.lbl_Gender.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Gender.Border.LeftColor = System.Drawing.Color.Black
    Me.lbl_Gender.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Gender.Border.RightColor = System.Drawing.Color.Black
    Me.lbl_Gender.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Gender.Border.TopColor = System.Drawing.Color.Black
    Me.lbl_Gender.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lbl_Gender.Height = 0.1875!
    Me.lbl_Gender.HyperLink = Nothing
    Me.lbl_Gender.Left = 6.0!
    Me.lbl_Gender.MultiLine = False
    Me.lbl_Gender.Name = "lbl_Gender"
    Me.lbl_Gender.Style = "text-decoration: underline; "
    Me.lbl_Gender.Text = Nothing
    Me.lbl_Gender.Top = 0.3125!
    Me.lbl_Gender.Width = 0.75!
    '
    'SubRptDtl
    '
    Me.SubRptDtl.Border.BottomColor = System.Drawing.Color.Black
    Me.SubRptDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.SubRptDtl.Border.LeftColor = System.Drawing.Color.Black
    Me.SubRptDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.SubRptDtl.Border.RightColor = System.Drawing.Color.Black
    Me.SubRptDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.SubRptDtl.Border.TopColor = System.Drawing.Color.Black
    Me.SubRptDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.SubRptDtl.CloseBorder = False
    Me.SubRptDtl.Height = 0.1875!
    Me.SubRptDtl.Left = 0.0625!
    Me.SubRptDtl.Name = "SubRptDtl"
    Me.SubRptDtl.Report = Nothing
    Me.SubRptDtl.Top = 0.5625!
    Me.SubRptDtl.Width = 7.375!
    '
    'PageFooter
    '
    Me.PageFooter.Height = 0.25!
    Me.PageFooter.Name = "PageFooter"
    '
    'RptGeneric
    '
    Me.MasterReport = False
    Me.PageSettings.Margins.Bottom = 0.5!
    Me.PageSettings.Margins.Left = 0.5!
    Me.PageSettings.Margins.Right = 0.5!
    Me.PageSettings.Margins.Top = 0.5!
    Me.PageSettings.PaperHeight = 11.0!
    Me.PageSettings.PaperWidth = 8.5!
    Me.PrintWidth = 7.5!
    Me.ScriptLanguage = "VB.NET"
    Me.Sections.Add(Me.PageHeader)
    Me.Sections.Add(Me.Detail)
    Me.Sections.Add(Me.PageFooter)
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
                "nt-size: 10pt; color: Black; ", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
    CType(Me.lbl_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

  End Sub

  Friend WithEvents lbl_StudentName As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Dtl4 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Dtl5 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_StudID As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_StudName As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_DOB As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Gender As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents SubRptDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
End Class
