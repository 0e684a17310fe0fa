<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptHtWtDtl
    Inherits NABaseSubRpt

    'Required by the Active Reports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lbl_Date As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Lbl_Ht As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Wt As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_BMI As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_By As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Disp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_ObesityNote As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    'NOTE: The following procedure is required by the Active Reports Designer
    'It can be modified using the Active Reports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptHtWtDtl))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Lbl_Ht = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Wt = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_BMI = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_By = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Disp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GroupHeader1 = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GroupFooter1 = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.txt_ObesityNote = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lbl_Ht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Wt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BMI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ObesityNote, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date, Me.Lbl_Ht, Me.lbl_Wt, Me.txt_Notes, Me.lbl_BMI, Me.txt_By, Me.txt_Disp})
        Me.Detail.Height = 0.2604167!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'lbl_Date
        '
        Me.lbl_Date.Height = 0.1875!
        Me.lbl_Date.HyperLink = Nothing
        Me.lbl_Date.Left = 0!
        Me.lbl_Date.MultiLine = False
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Style = "text-align: center"
        Me.lbl_Date.Text = Nothing
        Me.lbl_Date.Top = 0.0625!
        Me.lbl_Date.Width = 0.75!
        '
        'Lbl_Ht
        '
        Me.Lbl_Ht.Height = 0.1875!
        Me.Lbl_Ht.HyperLink = Nothing
        Me.Lbl_Ht.Left = 2.125!
        Me.Lbl_Ht.MultiLine = False
        Me.Lbl_Ht.Name = "Lbl_Ht"
        Me.Lbl_Ht.Style = "text-align: center"
        Me.Lbl_Ht.Text = Nothing
        Me.Lbl_Ht.Top = 0.0625!
        Me.Lbl_Ht.Width = 0.875!
        '
        'lbl_Wt
        '
        Me.lbl_Wt.Height = 0.1875!
        Me.lbl_Wt.HyperLink = Nothing
        Me.lbl_Wt.Left = 3.0625!
        Me.lbl_Wt.MultiLine = False
        Me.lbl_Wt.Name = "lbl_Wt"
        Me.lbl_Wt.Style = "text-align: center"
        Me.lbl_Wt.Text = Nothing
        Me.lbl_Wt.Top = 0.0625!
        Me.lbl_Wt.Width = 0.875!
        '
        'txt_Notes
        '
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 5.5625!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = "ddo-char-set: 0"
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.0625!
        Me.txt_Notes.Width = 1.6875!
        '
        'lbl_BMI
        '
        Me.lbl_BMI.Height = 0.1875!
        Me.lbl_BMI.HyperLink = Nothing
        Me.lbl_BMI.Left = 4.0!
        Me.lbl_BMI.MultiLine = False
        Me.lbl_BMI.Name = "lbl_BMI"
        Me.lbl_BMI.Style = "text-align: center"
        Me.lbl_BMI.Text = Nothing
        Me.lbl_BMI.Top = 0.0625!
        Me.lbl_BMI.Width = 0.5625!
        '
        'txt_By
        '
        Me.txt_By.CanShrink = True
        Me.txt_By.Height = 0.1875!
        Me.txt_By.Left = 0.8125!
        Me.txt_By.Name = "txt_By"
        Me.txt_By.Style = "ddo-char-set: 0"
        Me.txt_By.Text = Nothing
        Me.txt_By.Top = 0.0625!
        Me.txt_By.Width = 1.25!
        '
        'txt_Disp
        '
        Me.txt_Disp.CanShrink = True
        Me.txt_Disp.Height = 0.1875!
        Me.txt_Disp.Left = 4.625!
        Me.txt_Disp.Name = "txt_Disp"
        Me.txt_Disp.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Disp.Text = Nothing
        Me.txt_Disp.Top = 0.0625!
        Me.txt_Disp.Width = 0.875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.03125!
        Me.PageFooter.Name = "PageFooter"
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.Label7, Me.Label8})
        Me.GroupHeader1.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.FirstDetail
        Me.GroupHeader1.Height = 0.4375!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.8125!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-weight: bold; text-align: left"
        Me.Label1.Text = "Screened by"
        Me.Label1.Top = 0.25!
        Me.Label1.Width = 1.0!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 4.625!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-weight: bold; text-align: center"
        Me.Label2.Text = "Disposition"
        Me.Label2.Top = 0.25!
        Me.Label2.Width = 0.875!
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0.0!
        Me.Label3.MultiLine = False
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "font-weight: bold; text-align: center"
        Me.Label3.Text = "Date   "
        Me.Label3.Top = 0.25!
        Me.Label3.Width = 0.75!
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 2.125!
        Me.Label4.MultiLine = False
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "font-weight: bold; text-align: center"
        Me.Label4.Text = "Height (in.)"
        Me.Label4.Top = 0.25!
        Me.Label4.Width = 0.875!
        '
        'Label5
        '
        Me.Label5.Height = 0.1875!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 3.0625!
        Me.Label5.MultiLine = False
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "font-weight: bold; text-align: center"
        Me.Label5.Text = "Weight (lbs.)"
        Me.Label5.Top = 0.25!
        Me.Label5.Width = 0.875!
        '
        'Label6
        '
        Me.Label6.Height = 0.25!
        Me.Label6.HyperLink = Nothing
        Me.Label6.Left = 0.0!
        Me.Label6.MultiLine = False
        Me.Label6.Name = "Label6"
        Me.Label6.Style = "font-size: 12pt; font-weight: bold"
        Me.Label6.Text = "Screenings: Height/Weight"
        Me.Label6.Top = 0.0!
        Me.Label6.Width = 2.375!
        '
        'Label7
        '
        Me.Label7.Height = 0.1875!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 5.5625!
        Me.Label7.MultiLine = False
        Me.Label7.Name = "Label7"
        Me.Label7.Style = "font-weight: bold; text-align: center"
        Me.Label7.Text = "Notes"
        Me.Label7.Top = 0.25!
        Me.Label7.Width = 0.75!
        '
        'Label8
        '
        Me.Label8.Height = 0.1875!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 4.0!
        Me.Label8.MultiLine = False
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "font-weight: bold; text-align: center"
        Me.Label8.Text = "BMI"
        Me.Label8.Top = 0.25!
        Me.Label8.Width = 0.5625!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.CanShrink = True
        Me.GroupFooter1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_ObesityNote})
        Me.GroupFooter1.Height = 0.375!
        Me.GroupFooter1.KeepTogether = True
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'txt_ObesityNote
        '
        Me.txt_ObesityNote.CanShrink = True
        Me.txt_ObesityNote.Height = 0.375!
        Me.txt_ObesityNote.Left = 0.8125!
        Me.txt_ObesityNote.Name = "txt_ObesityNote"
        Me.txt_ObesityNote.Style = "ddo-char-set: 0"
        Me.txt_ObesityNote.Text = resources.GetString("txt_ObesityNote.Text")
        Me.txt_ObesityNote.Top = 0.0!
        Me.txt_ObesityNote.Width = 6.4375!
        '
        'RptHtWtDtl
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.3!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font" & _
            "-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali" & _
            "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lbl_Ht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Wt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BMI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ObesityNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
