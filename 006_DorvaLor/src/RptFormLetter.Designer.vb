Imports GrapeCity
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptFormLetter
    Inherits NABaseRpt

    Private ARcomponents As System.ComponentModel.IContainer
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            If (Not (ARcomponents) Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lbl_Dtl1 As ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl2 As ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudID As ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudName As ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl3 As ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Teacher As ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl11 As ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Grade As ActiveReports.SectionReportModel.Label
    Private WithEvents PageHeader As ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As ActiveReports.SectionReportModel.PageFooter
    Private WithEvents lbl_Dtl4 As ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_DOB As ActiveReports.SectionReportModel.Label

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptFormLetter))
        Me.PageHeader = New ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New ActiveReports.SectionReportModel.Detail()
        Me.lbl_Dtl1 = New ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl2 = New ActiveReports.SectionReportModel.Label()
        Me.lbl_StudID = New ActiveReports.SectionReportModel.Label()
        Me.lbl_StudName = New ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl3 = New ActiveReports.SectionReportModel.Label()
        Me.lbl_Teacher = New ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl11 = New ActiveReports.SectionReportModel.Label()
        Me.lbl_Grade = New ActiveReports.SectionReportModel.Label()
        Me.rtb_Letter = New ActiveReports.SectionReportModel.RichTextBox()
        Me.PageFooter = New ActiveReports.SectionReportModel.PageFooter()
        Me.lbl_Dtl4 = New ActiveReports.SectionReportModel.Label()
        Me.lbl_DOB = New ActiveReports.SectionReportModel.Label()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7604167!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New ActiveReports.SectionReportModel.ARControl() {Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_StudID, Me.lbl_StudName, Me.lbl_Dtl3, Me.lbl_Teacher, Me.lbl_Dtl11, Me.lbl_Grade, Me.rtb_Letter, Me.lbl_Dtl4, Me.lbl_DOB})
        Me.Detail.Height = 0.8229166!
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
        Me.lbl_Dtl1.Width = 0.8125!
        '
        'lbl_Dtl2
        '
        Me.lbl_Dtl2.Height = 0.1875!
        Me.lbl_Dtl2.HyperLink = Nothing
        Me.lbl_Dtl2.Left = 0.0625!
        Me.lbl_Dtl2.MultiLine = False
        Me.lbl_Dtl2.Name = "lbl_Dtl2"
        Me.lbl_Dtl2.Style = "text-align: right"
        Me.lbl_Dtl2.Text = "Name:"
        Me.lbl_Dtl2.Top = 0.0625!
        Me.lbl_Dtl2.Width = 0.8125!
        '
        'lbl_StudID
        '
        Me.lbl_StudID.Height = 0.1875!
        Me.lbl_StudID.HyperLink = Nothing
        Me.lbl_StudID.Left = 0.9375!
        Me.lbl_StudID.MultiLine = False
        Me.lbl_StudID.Name = "lbl_StudID"
        Me.lbl_StudID.Style = "text-decoration: underline"
        Me.lbl_StudID.Text = Nothing
        Me.lbl_StudID.Top = 0.25!
        Me.lbl_StudID.Width = 1.6455!
        '
        'lbl_StudName
        '
        Me.lbl_StudName.Height = 0.1875!
        Me.lbl_StudName.HyperLink = Nothing
        Me.lbl_StudName.Left = 0.9375!
        Me.lbl_StudName.MultiLine = False
        Me.lbl_StudName.Name = "lbl_StudName"
        Me.lbl_StudName.Style = "font-weight: bold; text-decoration: underline"
        Me.lbl_StudName.Text = Nothing
        Me.lbl_StudName.Top = 0.0625!
        Me.lbl_StudName.Width = 3.0!
        '
        'lbl_Dtl3
        '
        Me.lbl_Dtl3.Height = 0.1875!
        Me.lbl_Dtl3.HyperLink = Nothing
        Me.lbl_Dtl3.Left = 4.635!
        Me.lbl_Dtl3.MultiLine = False
        Me.lbl_Dtl3.Name = "lbl_Dtl3"
        Me.lbl_Dtl3.Style = "text-align: right"
        Me.lbl_Dtl3.Text = "Teacher:"
        Me.lbl_Dtl3.Top = 0.25!
        Me.lbl_Dtl3.Width = 0.8125!
        '
        'lbl_Teacher
        '
        Me.lbl_Teacher.Height = 0.1875!
        Me.lbl_Teacher.HyperLink = Nothing
        Me.lbl_Teacher.Left = 5.5!
        Me.lbl_Teacher.MultiLine = False
        Me.lbl_Teacher.Name = "lbl_Teacher"
        Me.lbl_Teacher.Style = "text-decoration: underline"
        Me.lbl_Teacher.Text = Nothing
        Me.lbl_Teacher.Top = 0.25!
        Me.lbl_Teacher.Width = 1.9375!
        '
        'lbl_Dtl11
        '
        Me.lbl_Dtl11.Height = 0.1875!
        Me.lbl_Dtl11.HyperLink = Nothing
        Me.lbl_Dtl11.Left = 4.635!
        Me.lbl_Dtl11.MultiLine = False
        Me.lbl_Dtl11.Name = "lbl_Dtl11"
        Me.lbl_Dtl11.Style = "text-align: right"
        Me.lbl_Dtl11.Text = "Grade:"
        Me.lbl_Dtl11.Top = 0.063!
        Me.lbl_Dtl11.Width = 0.8125!
        '
        'lbl_Grade
        '
        Me.lbl_Grade.Height = 0.1875!
        Me.lbl_Grade.HyperLink = Nothing
        Me.lbl_Grade.Left = 5.5!
        Me.lbl_Grade.MultiLine = False
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "text-decoration: underline"
        Me.lbl_Grade.Text = Nothing
        Me.lbl_Grade.Top = 0.063!
        Me.lbl_Grade.Width = 0.625!
        '
        'rtb_Letter
        '
        Me.rtb_Letter.AutoReplaceFields = True
        Me.rtb_Letter.CanShrink = True
        Me.rtb_Letter.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.rtb_Letter.Height = 0.25!
        Me.rtb_Letter.Left = 0.0625!
        Me.rtb_Letter.Name = "rtb_Letter"
        Me.rtb_Letter.RTF = resources.GetString("rtb_Letter.RTF")
        Me.rtb_Letter.Top = 0.5!
        Me.rtb_Letter.Width = 7.375!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'lbl_Dtl4
        '
        Me.lbl_Dtl4.Height = 0.1875!
        Me.lbl_Dtl4.HyperLink = Nothing
        Me.lbl_Dtl4.Left = 2.646!
        Me.lbl_Dtl4.MultiLine = False
        Me.lbl_Dtl4.Name = "lbl_Dtl4"
        Me.lbl_Dtl4.Style = "text-align: right"
        Me.lbl_Dtl4.Text = "Date of Birth:"
        Me.lbl_Dtl4.Top = 0.25!
        Me.lbl_Dtl4.Width = 0.9789999!
        '
        'lbl_DOB
        '
        Me.lbl_DOB.Height = 0.1875!
        Me.lbl_DOB.HyperLink = Nothing
        Me.lbl_DOB.Left = 3.698!
        Me.lbl_DOB.MultiLine = False
        Me.lbl_DOB.Name = "lbl_DOB"
        Me.lbl_DOB.Style = "text-decoration: underline"
        Me.lbl_DOB.Text = Nothing
        Me.lbl_DOB.Top = 0.25!
        Me.lbl_DOB.Width = 0.7920003!
        '
        'RptFormLetter
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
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
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents rtb_Letter As ActiveReports.SectionReportModel.RichTextBox
End Class
