Imports GrapeCity.ActiveReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptTchrCmplnt
    Inherits NABaseRpt

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptTchrCmplnt))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_numStuds = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Complaints = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TeacherName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_numStuds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Complaints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lin_Header2, Me.lbl_Hdr2, Me.lbl_Hdr4, Me.lbl_Hdr6})
        Me.PageHeader.Height = 1.125!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = ""
        Me.lbl_Hdr1.Text = "Grade"
        Me.lbl_Hdr1.Top = 0.875!
        Me.lbl_Hdr1.Width = 0.5625!
        '
        'lin_Header2
        '
        Me.lin_Header2.Height = 0!
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.09!
        Me.lin_Header2.Width = 7.375!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.4375!
        Me.lin_Header2.Y1 = 1.09!
        Me.lin_Header2.Y2 = 1.09!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.1875!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 0.6875!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = ""
        Me.lbl_Hdr2.Text = "  Teacher Name"
        Me.lbl_Hdr2.Top = 0.875!
        Me.lbl_Hdr2.Width = 1.9375!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Height = 0.3125!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 2.6875!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: center"
        Me.lbl_Hdr4.Text = "# of Students"
        Me.lbl_Hdr4.Top = 0.75!
        Me.lbl_Hdr4.Width = 0.625!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.1875!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 3.375!
        Me.lbl_Hdr6.MultiLine = False
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center"
        Me.lbl_Hdr6.Text = "Complaints"
        Me.lbl_Hdr6.Top = 0.875!
        Me.lbl_Hdr6.Width = 1.25!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_numStuds, Me.txt_Complaints, Me.txt_TeacherName})
        Me.Detail.Height = 0.2604167!
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 0.0625!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: center"
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.5625!
        '
        'txt_numStuds
        '
        Me.txt_numStuds.CanGrow = False
        Me.txt_numStuds.Height = 0.1875!
        Me.txt_numStuds.Left = 2.6875!
        Me.txt_numStuds.MultiLine = False
        Me.txt_numStuds.Name = "txt_numStuds"
        Me.txt_numStuds.Style = "text-align: center"
        Me.txt_numStuds.Text = Nothing
        Me.txt_numStuds.Top = 0.0625!
        Me.txt_numStuds.Width = 0.625!
        '
        'txt_Complaints
        '
        Me.txt_Complaints.CanShrink = True
        Me.txt_Complaints.Height = 0.1875!
        Me.txt_Complaints.Left = 3.375!
        Me.txt_Complaints.Name = "txt_Complaints"
        Me.txt_Complaints.Text = Nothing
        Me.txt_Complaints.Top = 0.0625!
        Me.txt_Complaints.Width = 4.0625!
        '
        'txt_TeacherName
        '
        Me.txt_TeacherName.Height = 0.1875!
        Me.txt_TeacherName.Left = 0.6875!
        Me.txt_TeacherName.MultiLine = False
        Me.txt_TeacherName.Name = "txt_TeacherName"
        Me.txt_TeacherName.Text = Nothing
        Me.txt_TeacherName.Top = 0.0625!
        Me.txt_TeacherName.Width = 1.9375!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptTchrCmplnt
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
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
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic" &
            "", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_numStuds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Complaints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents PageHeader As SectionReportModel.PageHeader
    Private WithEvents Detail As SectionReportModel.Detail
    Private WithEvents PageFooter As SectionReportModel.PageFooter
    Friend WithEvents lbl_Hdr1 As SectionReportModel.Label
    Friend WithEvents lin_Header2 As SectionReportModel.Line
    Friend WithEvents lbl_Hdr2 As SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As SectionReportModel.Label
    Friend WithEvents txt_Grade As SectionReportModel.TextBox
    Friend WithEvents txt_numStuds As SectionReportModel.TextBox
    Friend WithEvents txt_Complaints As SectionReportModel.TextBox
    Friend WithEvents txt_TeacherName As SectionReportModel.TextBox
End Class
