Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptImmNonCompStuds
    Inherits NABaseRpt

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.  Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Teacher As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Student As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents rptSubDescrip As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents txt_DOB As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_AsOfDate As GrapeCity.ActiveReports.SectionReportModel.Label
    Private ARcomponents As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImmNonCompStuds))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_AsOfDate = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Teacher = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Student = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.rptSubDescrip = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.txt_DOB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_AsOfDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Teacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Student, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lin_Header2, Me.lbl_Hdr3, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lbl_AsOfDate})
        Me.PageHeader.Height = 1.197917!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 2.0625!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center; ddo-char-set: 0"
        Me.lbl_Hdr1.Text = "Grade"
        Me.lbl_Hdr1.Top = 1.0!
        Me.lbl_Hdr1.Width = 0.7145002!
        '
        'lin_Header2
        '
        Me.lin_Header2.Height = 0.0!
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.197917!
        Me.lin_Header2.Width = 7.3775!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.44!
        Me.lin_Header2.Y1 = 1.197917!
        Me.lin_Header2.Y2 = 1.197917!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Height = 0.1875!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 2.896!
        Me.lbl_Hdr3.MultiLine = False
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "ddo-char-set: 0"
        Me.lbl_Hdr3.Text = "Teacher"
        Me.lbl_Hdr3.Top = 1.0!
        Me.lbl_Hdr3.Width = 1.1665!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.1875!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 0.0625!
        Me.lbl_Hdr5.MultiLine = False
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "ddo-char-set: 0"
        Me.lbl_Hdr5.Text = "Student Name / ID"
        Me.lbl_Hdr5.Top = 1.0!
        Me.lbl_Hdr5.Width = 1.9375!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.1875!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.8125!
        Me.lbl_Hdr6.MultiLine = False
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "ddo-char-set: 0"
        Me.lbl_Hdr6.Text = "Immunization           Notes"
        Me.lbl_Hdr6.Top = 1.010417!
        Me.lbl_Hdr6.Width = 2.625!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.1875!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 4.125!
        Me.lbl_Hdr7.MultiLine = False
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: center; ddo-char-set: 0"
        Me.lbl_Hdr7.Text = "D-O-B"
        Me.lbl_Hdr7.Top = 1.010417!
        Me.lbl_Hdr7.Width = 0.625!
        '
        'lbl_AsOfDate
        '
        Me.lbl_AsOfDate.Height = 0.1875!
        Me.lbl_AsOfDate.HyperLink = Nothing
        Me.lbl_AsOfDate.Left = 0.0625!
        Me.lbl_AsOfDate.MultiLine = False
        Me.lbl_AsOfDate.Name = "lbl_AsOfDate"
        Me.lbl_AsOfDate.Style = "ddo-char-set: 0"
        Me.lbl_AsOfDate.Text = "Assessment Date:"
        Me.lbl_AsOfDate.Top = 0.8125!
        Me.lbl_AsOfDate.Width = 1.9375!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Teacher, Me.txt_Student, Me.rptSubDescrip, Me.txt_DOB})
        Me.Detail.Height = 0.2604167!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 2.0625!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.7145002!
        '
        'txt_Teacher
        '
        Me.txt_Teacher.Height = 0.1875!
        Me.txt_Teacher.Left = 2.84!
        Me.txt_Teacher.MultiLine = False
        Me.txt_Teacher.Name = "txt_Teacher"
        Me.txt_Teacher.Style = "ddo-char-set: 0"
        Me.txt_Teacher.Text = Nothing
        Me.txt_Teacher.Top = 0.0625!
        Me.txt_Teacher.Width = 1.2225!
        '
        'txt_Student
        '
        Me.txt_Student.Height = 0.1875!
        Me.txt_Student.Left = 0.0625!
        Me.txt_Student.Name = "txt_Student"
        Me.txt_Student.Style = "ddo-char-set: 0"
        Me.txt_Student.Text = Nothing
        Me.txt_Student.Top = 0.0625!
        Me.txt_Student.Width = 1.9375!
        '
        'rptSubDescrip
        '
        Me.rptSubDescrip.CanShrink = False
        Me.rptSubDescrip.CloseBorder = False
        Me.rptSubDescrip.Height = 0.1875!
        Me.rptSubDescrip.Left = 4.8125!
        Me.rptSubDescrip.Name = "rptSubDescrip"
        Me.rptSubDescrip.Report = Nothing
        Me.rptSubDescrip.Top = 0.0625!
        Me.rptSubDescrip.Width = 2.625!
        '
        'txt_DOB
        '
        Me.txt_DOB.CanGrow = False
        Me.txt_DOB.Height = 0.1875!
        Me.txt_DOB.Left = 4.125!
        Me.txt_DOB.MultiLine = False
        Me.txt_DOB.Name = "txt_DOB"
        Me.txt_DOB.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_DOB.Text = Nothing
        Me.txt_DOB.Top = 0.0625!
        Me.txt_DOB.Width = 0.625!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptImmNonCompStuds
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                    "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_AsOfDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Teacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Student, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
