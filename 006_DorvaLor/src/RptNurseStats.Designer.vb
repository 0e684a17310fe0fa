<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptNurseStats
    Inherits DorvaLor.NABaseRpt

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'Required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (ARcomponents Is Nothing) Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptNurseStats))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_DateRange = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NurseMins = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NoStudents = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentMins = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Admin = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StaffMins = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NurseMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoStudents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Admin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StaffMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lin_Header2, Me.lbl_Hdr5, Me.lbl_Hdr4, Me.lbl_Hdr3, Me.lbl_Hdr2, Me.lbl_Hdr1, Me.lbl_Hdr6})
        Me.PageHeader.Height = 1.219!
        Me.PageHeader.Name = "PageHeader"
        '
        'lin_Header2
        '
        Me.lin_Header2.Height = 0.0004999638!
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.187!
        Me.lin_Header2.Width = 7.3815!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.444!
        Me.lin_Header2.Y1 = 1.1875!
        Me.lin_Header2.Y2 = 1.187!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.375!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 6.437!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr5.Text = "Administration Minutes"
        Me.lbl_Hdr5.Top = 0.812!
        Me.lbl_Hdr5.Width = 1.006999!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Height = 0.375!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 5.464!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr4.Text = "# Nurse Minutes"
        Me.lbl_Hdr4.Top = 0.812!
        Me.lbl_Hdr4.Width = 0.9170003!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Height = 0.375!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 3.118!
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr3.Text = "# Student Minutes"
        Me.lbl_Hdr3.Top = 0.844!
        Me.lbl_Hdr3.Width = 0.8889999!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.375!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 2.021!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "text-align: center; vertical-align: bottom"
        Me.lbl_Hdr2.Text = "# Students / # Staff"
        Me.lbl_Hdr2.Top = 0.813!
        Me.lbl_Hdr2.Width = 0.8469999!
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.375!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "vertical-align: bottom"
        Me.lbl_Hdr1.Text = "Time Frame"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 1.875!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.375!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.132!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr6.Text = "# Staff Minutes"
        Me.lbl_Hdr6.Top = 0.844!
        Me.lbl_Hdr6.Width = 0.875!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_DateRange, Me.txt_NurseMins, Me.txt_NoStudents, Me.txt_StudentMins, Me.txt_Admin, Me.txt_StaffMins})
        Me.Detail.Height = 0.28125!
        Me.Detail.Name = "Detail"
        '
        'txt_DateRange
        '
        Me.txt_DateRange.CanGrow = False
        Me.txt_DateRange.Height = 0.1875!
        Me.txt_DateRange.Left = 0.0625!
        Me.txt_DateRange.MultiLine = False
        Me.txt_DateRange.Name = "txt_DateRange"
        Me.txt_DateRange.Text = Nothing
        Me.txt_DateRange.Top = 0.0625!
        Me.txt_DateRange.Width = 1.9445!
        '
        'txt_NurseMins
        '
        Me.txt_NurseMins.CanGrow = False
        Me.txt_NurseMins.Height = 0.1875!
        Me.txt_NurseMins.Left = 5.063!
        Me.txt_NurseMins.MultiLine = False
        Me.txt_NurseMins.Name = "txt_NurseMins"
        Me.txt_NurseMins.Style = "text-align: right"
        Me.txt_NurseMins.Text = Nothing
        Me.txt_NurseMins.Top = 0.062!
        Me.txt_NurseMins.Width = 1.318!
        '
        'txt_NoStudents
        '
        Me.txt_NoStudents.CanGrow = False
        Me.txt_NoStudents.Height = 0.1875!
        Me.txt_NoStudents.Left = 2.055!
        Me.txt_NoStudents.MultiLine = False
        Me.txt_NoStudents.Name = "txt_NoStudents"
        Me.txt_NoStudents.Style = "text-align: right"
        Me.txt_NoStudents.Text = Nothing
        Me.txt_NoStudents.Top = 0.062!
        Me.txt_NoStudents.Width = 0.7580001!
        '
        'txt_StudentMins
        '
        Me.txt_StudentMins.CanGrow = False
        Me.txt_StudentMins.Height = 0.1875!
        Me.txt_StudentMins.Left = 2.95!
        Me.txt_StudentMins.MultiLine = False
        Me.txt_StudentMins.Name = "txt_StudentMins"
        Me.txt_StudentMins.Style = "text-align: right"
        Me.txt_StudentMins.Text = Nothing
        Me.txt_StudentMins.Top = 0.062!
        Me.txt_StudentMins.Width = 1.057!
        '
        'txt_Admin
        '
        Me.txt_Admin.CanGrow = False
        Me.txt_Admin.Height = 0.1875!
        Me.txt_Admin.Left = 6.513!
        Me.txt_Admin.MultiLine = False
        Me.txt_Admin.Name = "txt_Admin"
        Me.txt_Admin.Style = "text-align: right"
        Me.txt_Admin.Text = Nothing
        Me.txt_Admin.Top = 0.062!
        Me.txt_Admin.Width = 0.9309998!
        '
        'txt_StaffMins
        '
        Me.txt_StaffMins.CanGrow = False
        Me.txt_StaffMins.Height = 0.1875!
        Me.txt_StaffMins.Left = 4.007!
        Me.txt_StaffMins.MultiLine = False
        Me.txt_StaffMins.Name = "txt_StaffMins"
        Me.txt_StaffMins.Style = "text-align: right"
        Me.txt_StaffMins.Text = Nothing
        Me.txt_StaffMins.Top = 0.062!
        Me.txt_StaffMins.Width = 1.0!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptNurseStats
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
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NurseMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoStudents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Admin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StaffMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_DateRange As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NurseMins As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NoStudents As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentMins As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Admin As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_StaffMins As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
