<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptImmunz
    Inherits NABaseRpt

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            If (Not (ARcomponents) Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImmunz))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.ImmunzDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudID = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_DOB = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Gender = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_ParentAddress = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Grade = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Teacher = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_AssessDate = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Assessment = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_StudName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_ParentAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_AssessDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Assessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7604167!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.ImmunzDtl, Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_Dtl3, Me.lbl_Dtl4, Me.lbl_Dtl5, Me.lbl_StudID, Me.lbl_DOB, Me.lbl_Gender, Me.lbl_ParentAddress, Me.lbl_Dtl6, Me.lbl_Grade, Me.lbl_Dtl7, Me.lbl_Teacher, Me.lbl_Dtl9, Me.lbl_AssessDate, Me.lbl_Assessment, Me.txt_StudName})
        Me.Detail.Height = 1.999999!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'ImmunzDtl
        '
        Me.ImmunzDtl.CloseBorder = False
        Me.ImmunzDtl.Height = 0.1875!
        Me.ImmunzDtl.Left = 0.0625!
        Me.ImmunzDtl.Name = "ImmunzDtl"
        Me.ImmunzDtl.Report = Nothing
        Me.ImmunzDtl.Top = 1.75!
        Me.ImmunzDtl.Width = 7.5!
        '
        'lbl_Dtl1
        '
        Me.lbl_Dtl1.Height = 0.1875!
        Me.lbl_Dtl1.HyperLink = Nothing
        Me.lbl_Dtl1.Left = 4.5!
        Me.lbl_Dtl1.MultiLine = False
        Me.lbl_Dtl1.Name = "lbl_Dtl1"
        Me.lbl_Dtl1.Style = "text-align: right"
        Me.lbl_Dtl1.Text = "Student ID:"
        Me.lbl_Dtl1.Top = 0.375!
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
        Me.lbl_Dtl2.Top = 0.375!
        Me.lbl_Dtl2.Width = 1.125!
        '
        'lbl_Dtl3
        '
        Me.lbl_Dtl3.Height = 0.1875!
        Me.lbl_Dtl3.HyperLink = Nothing
        Me.lbl_Dtl3.Left = 0.0625!
        Me.lbl_Dtl3.MultiLine = False
        Me.lbl_Dtl3.Name = "lbl_Dtl3"
        Me.lbl_Dtl3.Style = "text-align: right"
        Me.lbl_Dtl3.Text = "Parent/Guardian:"
        Me.lbl_Dtl3.Top = 0.875!
        Me.lbl_Dtl3.Width = 1.125!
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
        Me.lbl_Dtl4.Top = 0.625!
        Me.lbl_Dtl4.Width = 1.125!
        '
        'lbl_Dtl5
        '
        Me.lbl_Dtl5.Height = 0.1875!
        Me.lbl_Dtl5.HyperLink = Nothing
        Me.lbl_Dtl5.Left = 6.5625!
        Me.lbl_Dtl5.MultiLine = False
        Me.lbl_Dtl5.Name = "lbl_Dtl5"
        Me.lbl_Dtl5.Style = "text-align: right"
        Me.lbl_Dtl5.Text = "Gender:"
        Me.lbl_Dtl5.Top = 0.625!
        Me.lbl_Dtl5.Width = 0.625!
        '
        'lbl_StudID
        '
        Me.lbl_StudID.Height = 0.1875!
        Me.lbl_StudID.HyperLink = Nothing
        Me.lbl_StudID.Left = 5.6875!
        Me.lbl_StudID.MultiLine = False
        Me.lbl_StudID.Name = "lbl_StudID"
        Me.lbl_StudID.Style = "text-decoration: underline"
        Me.lbl_StudID.Text = Nothing
        Me.lbl_StudID.Top = 0.375!
        Me.lbl_StudID.Width = 1.125!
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
        Me.lbl_DOB.Top = 0.625!
        Me.lbl_DOB.Width = 0.75!
        '
        'lbl_Gender
        '
        Me.lbl_Gender.Height = 0.1875!
        Me.lbl_Gender.HyperLink = Nothing
        Me.lbl_Gender.Left = 7.25!
        Me.lbl_Gender.MultiLine = False
        Me.lbl_Gender.Name = "lbl_Gender"
        Me.lbl_Gender.Style = "text-decoration: underline"
        Me.lbl_Gender.Text = Nothing
        Me.lbl_Gender.Top = 0.625!
        Me.lbl_Gender.Width = 0.25!
        '
        'lbl_ParentAddress
        '
        Me.lbl_ParentAddress.Height = 0.75!
        Me.lbl_ParentAddress.HyperLink = Nothing
        Me.lbl_ParentAddress.Left = 1.25!
        Me.lbl_ParentAddress.Name = "lbl_ParentAddress"
        Me.lbl_ParentAddress.Style = ""
        Me.lbl_ParentAddress.Text = Nothing
        Me.lbl_ParentAddress.Top = 0.875!
        Me.lbl_ParentAddress.Width = 2.75!
        '
        'lbl_Dtl6
        '
        Me.lbl_Dtl6.Height = 0.1875!
        Me.lbl_Dtl6.HyperLink = Nothing
        Me.lbl_Dtl6.Left = 4.5!
        Me.lbl_Dtl6.MultiLine = False
        Me.lbl_Dtl6.Name = "lbl_Dtl6"
        Me.lbl_Dtl6.Style = "text-align: right"
        Me.lbl_Dtl6.Text = "Grade:"
        Me.lbl_Dtl6.Top = 0.875!
        Me.lbl_Dtl6.Width = 1.125!
        '
        'lbl_Grade
        '
        Me.lbl_Grade.Height = 0.1875!
        Me.lbl_Grade.HyperLink = Nothing
        Me.lbl_Grade.Left = 5.6875!
        Me.lbl_Grade.MultiLine = False
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "text-decoration: underline"
        Me.lbl_Grade.Text = Nothing
        Me.lbl_Grade.Top = 0.875!
        Me.lbl_Grade.Width = 0.75!
        '
        'lbl_Dtl7
        '
        Me.lbl_Dtl7.Height = 0.1875!
        Me.lbl_Dtl7.HyperLink = Nothing
        Me.lbl_Dtl7.Left = 4.5!
        Me.lbl_Dtl7.MultiLine = False
        Me.lbl_Dtl7.Name = "lbl_Dtl7"
        Me.lbl_Dtl7.Style = "text-align: right"
        Me.lbl_Dtl7.Text = "Teacher:"
        Me.lbl_Dtl7.Top = 1.125!
        Me.lbl_Dtl7.Width = 1.125!
        '
        'lbl_Teacher
        '
        Me.lbl_Teacher.Height = 0.1875!
        Me.lbl_Teacher.HyperLink = Nothing
        Me.lbl_Teacher.Left = 5.6875!
        Me.lbl_Teacher.MultiLine = False
        Me.lbl_Teacher.Name = "lbl_Teacher"
        Me.lbl_Teacher.Style = "text-decoration: underline"
        Me.lbl_Teacher.Text = Nothing
        Me.lbl_Teacher.Top = 1.125!
        Me.lbl_Teacher.Width = 1.625!
        '
        'lbl_Dtl9
        '
        Me.lbl_Dtl9.Height = 0.1875!
        Me.lbl_Dtl9.HyperLink = Nothing
        Me.lbl_Dtl9.Left = 4.3125!
        Me.lbl_Dtl9.MultiLine = False
        Me.lbl_Dtl9.Name = "lbl_Dtl9"
        Me.lbl_Dtl9.Style = "text-align: right"
        Me.lbl_Dtl9.Text = "Assessment Date:"
        Me.lbl_Dtl9.Top = 1.375!
        Me.lbl_Dtl9.Visible = False
        Me.lbl_Dtl9.Width = 1.3125!
        '
        'lbl_AssessDate
        '
        Me.lbl_AssessDate.Height = 0.1875!
        Me.lbl_AssessDate.HyperLink = Nothing
        Me.lbl_AssessDate.Left = 5.6875!
        Me.lbl_AssessDate.MultiLine = False
        Me.lbl_AssessDate.Name = "lbl_AssessDate"
        Me.lbl_AssessDate.Style = "text-decoration: underline"
        Me.lbl_AssessDate.Text = Nothing
        Me.lbl_AssessDate.Top = 1.375!
        Me.lbl_AssessDate.Visible = False
        Me.lbl_AssessDate.Width = 0.75!
        '
        'lbl_Assessment
        '
        Me.lbl_Assessment.Height = 0.1875!
        Me.lbl_Assessment.HyperLink = Nothing
        Me.lbl_Assessment.Left = 4.625!
        Me.lbl_Assessment.MultiLine = False
        Me.lbl_Assessment.Name = "lbl_Assessment"
        Me.lbl_Assessment.Style = "font-weight: bold; text-align: right; text-decoration: underline; ddo-char-set: " &
    "0"
        Me.lbl_Assessment.Text = Nothing
        Me.lbl_Assessment.Top = 0.125!
        Me.lbl_Assessment.Visible = False
        Me.lbl_Assessment.Width = 2.75!
        '
        'txt_StudName
        '
        Me.txt_StudName.Height = 0.4375!
        Me.txt_StudName.Left = 1.25!
        Me.txt_StudName.Name = "txt_StudName"
        Me.txt_StudName.Style = "font-size: 12pt; font-weight: bold; vertical-align: bottom"
        Me.txt_StudName.Text = Nothing
        Me.txt_StudName.Top = 0.125!
        Me.txt_StudName.Width = 2.5!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptImmunz
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.25!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.635417!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ital" &
            "ic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_ParentAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_AssessDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Assessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ImmunzDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudID As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_DOB As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Gender As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Grade As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Teacher As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_AssessDate As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Assessment As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_StudName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Dtl3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_ParentAddress As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
