<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptAASumry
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptAASumry))
      Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
      Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
      Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
      Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
      Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
      Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
      Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
      Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
      Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
      Me.txt_Condition = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
      Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
      Me.txt_TeacherName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
      Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
      CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txt_Condition, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
      '
      'PageHeader
      '
      Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lin_Header2})
      Me.PageHeader.Height = 1.042!
      Me.PageHeader.Name = "PageHeader"
      '
      'lbl_Hdr1
      '
      Me.lbl_Hdr1.Height = 0.1875!
      Me.lbl_Hdr1.HyperLink = Nothing
      Me.lbl_Hdr1.Left = 2.938!
      Me.lbl_Hdr1.MultiLine = False
      Me.lbl_Hdr1.Name = "lbl_Hdr1"
      Me.lbl_Hdr1.Style = ""
      Me.lbl_Hdr1.Text = "Grade"
      Me.lbl_Hdr1.Top = 0.812!
      Me.lbl_Hdr1.Width = 0.5!
      '
      'lbl_Hdr2
      '
      Me.lbl_Hdr2.Height = 0.1875!
      Me.lbl_Hdr2.HyperLink = Nothing
      Me.lbl_Hdr2.Left = 0.0625!
      Me.lbl_Hdr2.MultiLine = False
      Me.lbl_Hdr2.Name = "lbl_Hdr2"
      Me.lbl_Hdr2.Style = ""
      Me.lbl_Hdr2.Text = "  Name / Student ID"
      Me.lbl_Hdr2.Top = 0.8125!
      Me.lbl_Hdr2.Width = 1.9375!
      '
      'lbl_Hdr3
      '
      Me.lbl_Hdr3.Height = 0.1875!
      Me.lbl_Hdr3.HyperLink = Nothing
      Me.lbl_Hdr3.Left = 3.5!
      Me.lbl_Hdr3.MultiLine = False
      Me.lbl_Hdr3.Name = "lbl_Hdr3"
      Me.lbl_Hdr3.Style = ""
      Me.lbl_Hdr3.Text = "  Teacher"
      Me.lbl_Hdr3.Top = 0.812!
      Me.lbl_Hdr3.Width = 1.375!
      '
      'lbl_Hdr4
      '
      Me.lbl_Hdr4.Height = 0.1875!
      Me.lbl_Hdr4.HyperLink = Nothing
      Me.lbl_Hdr4.Left = 5.25!
      Me.lbl_Hdr4.MultiLine = False
      Me.lbl_Hdr4.Name = "lbl_Hdr4"
      Me.lbl_Hdr4.Style = ""
      Me.lbl_Hdr4.Text = "M/F"
      Me.lbl_Hdr4.Top = 0.812!
      Me.lbl_Hdr4.Width = 0.3125!
      '
      'lin_Header2
      '
      Me.lin_Header2.Height = 0!
      Me.lin_Header2.Left = 0.0625!
      Me.lin_Header2.LineWeight = 1.0!
      Me.lin_Header2.Name = "lin_Header2"
      Me.lin_Header2.Top = 1.0!
      Me.lin_Header2.Width = 7.375!
      Me.lin_Header2.X1 = 0.0625!
      Me.lin_Header2.X2 = 7.4375!
      Me.lin_Header2.Y1 = 1.0!
      Me.lin_Header2.Y2 = 1.0!
      '
      'Detail
      '
      Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Gender, Me.txt_Condition, Me.txt_StudentName, Me.txt_TeacherName})
      Me.Detail.Height = 0.5104166!
      Me.Detail.KeepTogether = True
      Me.Detail.Name = "Detail"
      '
      'txt_Grade
      '
      Me.txt_Grade.CanGrow = False
      Me.txt_Grade.Height = 0.1875!
      Me.txt_Grade.Left = 2.938!
      Me.txt_Grade.MultiLine = False
      Me.txt_Grade.Name = "txt_Grade"
      Me.txt_Grade.Style = "text-align: center"
      Me.txt_Grade.Text = Nothing
      Me.txt_Grade.Top = 0.062!
      Me.txt_Grade.Width = 0.5!
      '
      'txt_Gender
      '
      Me.txt_Gender.CanGrow = False
      Me.txt_Gender.Height = 0.1875!
      Me.txt_Gender.Left = 5.25!
      Me.txt_Gender.MultiLine = False
      Me.txt_Gender.Name = "txt_Gender"
      Me.txt_Gender.Style = "text-align: center"
      Me.txt_Gender.Text = Nothing
      Me.txt_Gender.Top = 0.06200004!
      Me.txt_Gender.Width = 0.3125!
      '
      'txt_Condition
      '
      Me.txt_Condition.CanShrink = True
      Me.txt_Condition.Height = 0.1875!
      Me.txt_Condition.Left = 0.4369998!
      Me.txt_Condition.Name = "txt_Condition"
      Me.txt_Condition.Text = Nothing
      Me.txt_Condition.Top = 0.312!
      Me.txt_Condition.Width = 7.0!
      '
      'txt_StudentName
      '
      Me.txt_StudentName.Height = 0.1875!
      Me.txt_StudentName.Left = 0.0625!
      Me.txt_StudentName.Name = "txt_StudentName"
      Me.txt_StudentName.Text = Nothing
      Me.txt_StudentName.Top = 0.0625!
      Me.txt_StudentName.Width = 2.7495!
      '
      'txt_TeacherName
      '
      Me.txt_TeacherName.Height = 0.1875!
      Me.txt_TeacherName.Left = 3.5!
      Me.txt_TeacherName.Name = "txt_TeacherName"
      Me.txt_TeacherName.Text = Nothing
      Me.txt_TeacherName.Top = 0.06200004!
      Me.txt_TeacherName.Width = 1.375!
      '
      'PageFooter
      '
      Me.PageFooter.Name = "PageFooter"
      '
      'RptAASumry
      '
      Me.MasterReport = False
      Me.PageSettings.Margins.Bottom = 0.5!
      Me.PageSettings.Margins.Left = 0.5!
      Me.PageSettings.Margins.Right = 0.5!
      Me.PageSettings.Margins.Top = 0.5!
      Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
      Me.PageSettings.PaperHeight = 11.0!
      Me.PageSettings.PaperWidth = 8.5!
      Me.PrintWidth = 7.5!
      Me.ScriptLanguage = "VB.NET"
      Me.Sections.Add(Me.PageHeader)
      Me.Sections.Add(Me.Detail)
      Me.Sections.Add(Me.PageFooter)
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule(resources.GetString("$this.StyleSheet"), "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: 'inherit'; font-style: inherit; font-variant: inherit; font-weight: bold; " &
              "font-size: 16pt; font-size-adjust: inherit; font-stretch: inherit", "Heading1", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: 'Arial'; font-style: italic; font-variant: inherit; font-weight: bold; font-" &
              "size: 14pt; font-size-adjust: inherit; font-stretch: inherit", "Heading2", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: 'inherit'; font-style: inherit; font-variant: inherit; font-weight: bold; " &
              "font-size: 13pt; font-size-adjust: inherit; font-stretch: inherit", "Heading3", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("", "Heading4", "Normal"))
      CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txt_Condition, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
   Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
   Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
   Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Condition As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TeacherName As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
