<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptImmunzDtl
    Inherits NABaseSubRpt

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
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImmunzDtl))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Immun_Name = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date9 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Date8 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ImmNotes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GroupHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_Immun_Name = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date01 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date02 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date03 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date04 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date05 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date06 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date07 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date08 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date09 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GroupFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.txt_Immun_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ImmNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Immun_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Immun_Name, Me.txt_Date9, Me.txt_Date1, Me.txt_Date2, Me.txt_Date3, Me.txt_Date4, Me.txt_Date5, Me.txt_Date6, Me.txt_Date7, Me.txt_Date8, Me.txt_ImmNotes})
        Me.Detail.Height = 0.4999999!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txt_Immun_Name
        '
        Me.txt_Immun_Name.Height = 0.1875!
        Me.txt_Immun_Name.Left = 0!
        Me.txt_Immun_Name.Name = "txt_Immun_Name"
        Me.txt_Immun_Name.Style = "font-size: 9pt; vertical-align: bottom; ddo-char-set: 0"
        Me.txt_Immun_Name.Text = Nothing
        Me.txt_Immun_Name.Top = 0.0625!
        Me.txt_Immun_Name.Width = 0.9375!
        '
        'txt_Date9
        '
        Me.txt_Date9.Height = 0.1875!
        Me.txt_Date9.Left = 6.5!
        Me.txt_Date9.Name = "txt_Date9"
        Me.txt_Date9.Style = "font-size: 9pt; text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.txt_Date9.Text = Nothing
        Me.txt_Date9.Top = 0.0625!
        Me.txt_Date9.Width = 0.75!
        '
        'txt_Date1
        '
        Me.txt_Date1.Height = 0.1875!
        Me.txt_Date1.Left = 0.9375!
        Me.txt_Date1.Name = "txt_Date1"
        Me.txt_Date1.Style = "font-size: 9pt; text-align: center; text-decoration: underline; vertical-align: b" &
    "ottom; ddo-char-set: 0"
        Me.txt_Date1.Text = Nothing
        Me.txt_Date1.Top = 0.0625!
        Me.txt_Date1.Width = 0.6875!
        '
        'txt_Date2
        '
        Me.txt_Date2.Height = 0.1875!
        Me.txt_Date2.Left = 1.625!
        Me.txt_Date2.Name = "txt_Date2"
        Me.txt_Date2.Style = "font-size: 9pt; text-align: center; text-decoration: underline; vertical-align: b" &
    "ottom; ddo-char-set: 0"
        Me.txt_Date2.Text = Nothing
        Me.txt_Date2.Top = 0.0625!
        Me.txt_Date2.Width = 0.6875!
        '
        'txt_Date3
        '
        Me.txt_Date3.Height = 0.1875!
        Me.txt_Date3.Left = 2.3125!
        Me.txt_Date3.Name = "txt_Date3"
        Me.txt_Date3.Style = "font-size: 9pt; text-align: center; text-decoration: underline; vertical-align: b" &
    "ottom; ddo-char-set: 0"
        Me.txt_Date3.Text = Nothing
        Me.txt_Date3.Top = 0.0625!
        Me.txt_Date3.Width = 0.6875!
        '
        'txt_Date4
        '
        Me.txt_Date4.Height = 0.1875!
        Me.txt_Date4.Left = 3.0!
        Me.txt_Date4.Name = "txt_Date4"
        Me.txt_Date4.Style = "font-size: 9pt; text-align: center; text-decoration: underline; vertical-align: b" &
    "ottom; ddo-char-set: 0"
        Me.txt_Date4.Text = Nothing
        Me.txt_Date4.Top = 0.0625!
        Me.txt_Date4.Width = 0.6875!
        '
        'txt_Date5
        '
        Me.txt_Date5.Height = 0.1875!
        Me.txt_Date5.Left = 3.6875!
        Me.txt_Date5.Name = "txt_Date5"
        Me.txt_Date5.Style = "font-size: 9pt; text-align: center; text-decoration: underline; vertical-align: b" &
    "ottom; ddo-char-set: 0"
        Me.txt_Date5.Text = Nothing
        Me.txt_Date5.Top = 0.0625!
        Me.txt_Date5.Width = 0.6875!
        '
        'txt_Date6
        '
        Me.txt_Date6.Height = 0.1875!
        Me.txt_Date6.Left = 4.375!
        Me.txt_Date6.Name = "txt_Date6"
        Me.txt_Date6.Style = "font-size: 9pt; text-align: center; text-decoration: underline; vertical-align: b" &
    "ottom; ddo-char-set: 0"
        Me.txt_Date6.Text = Nothing
        Me.txt_Date6.Top = 0.0625!
        Me.txt_Date6.Width = 0.6875!
        '
        'txt_Date7
        '
        Me.txt_Date7.Height = 0.1875!
        Me.txt_Date7.Left = 5.0625!
        Me.txt_Date7.Name = "txt_Date7"
        Me.txt_Date7.Style = "font-size: 9pt; text-align: center; text-decoration: underline; vertical-align: b" &
    "ottom; ddo-char-set: 0"
        Me.txt_Date7.Text = Nothing
        Me.txt_Date7.Top = 0.0625!
        Me.txt_Date7.Width = 0.75!
        '
        'txt_Date8
        '
        Me.txt_Date8.Height = 0.1875!
        Me.txt_Date8.Left = 5.8125!
        Me.txt_Date8.Name = "txt_Date8"
        Me.txt_Date8.Style = "font-size: 9pt; text-align: center; text-decoration: underline; vertical-align: b" &
    "ottom; ddo-char-set: 0"
        Me.txt_Date8.Text = Nothing
        Me.txt_Date8.Top = 0.0625!
        Me.txt_Date8.Width = 0.6875!
        '
        'txt_ImmNotes
        '
        Me.txt_ImmNotes.CanShrink = True
        Me.txt_ImmNotes.Height = 0.1875!
        Me.txt_ImmNotes.Left = 0.9375!
        Me.txt_ImmNotes.Name = "txt_ImmNotes"
        Me.txt_ImmNotes.Style = "font-size: 9pt; vertical-align: bottom; ddo-char-set: 0"
        Me.txt_ImmNotes.Text = Nothing
        Me.txt_ImmNotes.Top = 0.25!
        Me.txt_ImmNotes.Width = 6.3125!
        '
        'GroupHdr
        '
        Me.GroupHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Immun_Name, Me.lbl_Date01, Me.lbl_Date02, Me.lbl_Date03, Me.lbl_Date04, Me.lbl_Date05, Me.lbl_Date06, Me.lbl_Date07, Me.lbl_Date08, Me.lbl_Date09})
        Me.GroupHdr.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.FirstDetail
        Me.GroupHdr.Height = 0.4791667!
        Me.GroupHdr.KeepTogether = True
        Me.GroupHdr.Name = "GroupHdr"
        '
        'lbl_Immun_Name
        '
        Me.lbl_Immun_Name.Height = 0.1875!
        Me.lbl_Immun_Name.HyperLink = Nothing
        Me.lbl_Immun_Name.Left = 0.0!
        Me.lbl_Immun_Name.Name = "lbl_Immun_Name"
        Me.lbl_Immun_Name.Style = "font-weight: bold; vertical-align: bottom"
        Me.lbl_Immun_Name.Text = Nothing
        Me.lbl_Immun_Name.Top = 0.25!
        Me.lbl_Immun_Name.Width = 0.9375!
        '
        'lbl_Date01
        '
        Me.lbl_Date01.Height = 0.1875!
        Me.lbl_Date01.HyperLink = Nothing
        Me.lbl_Date01.Left = 0.9375!
        Me.lbl_Date01.Name = "lbl_Date01"
        Me.lbl_Date01.Style = "font-weight: bold; text-align: center; vertical-align: bottom"
        Me.lbl_Date01.Text = Nothing
        Me.lbl_Date01.Top = 0.25!
        Me.lbl_Date01.Width = 0.6875!
        '
        'lbl_Date02
        '
        Me.lbl_Date02.Height = 0.1875!
        Me.lbl_Date02.HyperLink = Nothing
        Me.lbl_Date02.Left = 1.625!
        Me.lbl_Date02.Name = "lbl_Date02"
        Me.lbl_Date02.Style = "font-weight: bold; text-align: center; vertical-align: bottom"
        Me.lbl_Date02.Text = Nothing
        Me.lbl_Date02.Top = 0.25!
        Me.lbl_Date02.Width = 0.6875!
        '
        'lbl_Date03
        '
        Me.lbl_Date03.Height = 0.1875!
        Me.lbl_Date03.HyperLink = Nothing
        Me.lbl_Date03.Left = 2.3125!
        Me.lbl_Date03.Name = "lbl_Date03"
        Me.lbl_Date03.Style = "font-weight: bold; text-align: center; vertical-align: bottom"
        Me.lbl_Date03.Text = Nothing
        Me.lbl_Date03.Top = 0.25!
        Me.lbl_Date03.Width = 0.6875!
        '
        'lbl_Date04
        '
        Me.lbl_Date04.Height = 0.1875!
        Me.lbl_Date04.HyperLink = Nothing
        Me.lbl_Date04.Left = 3.0!
        Me.lbl_Date04.Name = "lbl_Date04"
        Me.lbl_Date04.Style = "font-weight: bold; text-align: center; vertical-align: bottom"
        Me.lbl_Date04.Text = Nothing
        Me.lbl_Date04.Top = 0.25!
        Me.lbl_Date04.Width = 0.6875!
        '
        'lbl_Date05
        '
        Me.lbl_Date05.Height = 0.1875!
        Me.lbl_Date05.HyperLink = Nothing
        Me.lbl_Date05.Left = 3.6875!
        Me.lbl_Date05.Name = "lbl_Date05"
        Me.lbl_Date05.Style = "font-weight: bold; text-align: center; vertical-align: bottom"
        Me.lbl_Date05.Text = Nothing
        Me.lbl_Date05.Top = 0.25!
        Me.lbl_Date05.Width = 0.6875!
        '
        'lbl_Date06
        '
        Me.lbl_Date06.Height = 0.1875!
        Me.lbl_Date06.HyperLink = Nothing
        Me.lbl_Date06.Left = 4.375!
        Me.lbl_Date06.Name = "lbl_Date06"
        Me.lbl_Date06.Style = "font-weight: bold; text-align: center; vertical-align: bottom"
        Me.lbl_Date06.Text = Nothing
        Me.lbl_Date06.Top = 0.25!
        Me.lbl_Date06.Width = 0.6875!
        '
        'lbl_Date07
        '
        Me.lbl_Date07.Height = 0.1875!
        Me.lbl_Date07.HyperLink = Nothing
        Me.lbl_Date07.Left = 5.0625!
        Me.lbl_Date07.Name = "lbl_Date07"
        Me.lbl_Date07.Style = "font-weight: bold; text-align: center; vertical-align: bottom"
        Me.lbl_Date07.Text = Nothing
        Me.lbl_Date07.Top = 0.25!
        Me.lbl_Date07.Width = 0.75!
        '
        'lbl_Date08
        '
        Me.lbl_Date08.Height = 0.375!
        Me.lbl_Date08.HyperLink = Nothing
        Me.lbl_Date08.Left = 5.8125!
        Me.lbl_Date08.Name = "lbl_Date08"
        Me.lbl_Date08.Style = "font-weight: bold; text-align: center; vertical-align: bottom"
        Me.lbl_Date08.Text = Nothing
        Me.lbl_Date08.Top = 0.0625!
        Me.lbl_Date08.Width = 0.6875!
        '
        'lbl_Date09
        '
        Me.lbl_Date09.Height = 0.375!
        Me.lbl_Date09.HyperLink = Nothing
        Me.lbl_Date09.Left = 6.5!
        Me.lbl_Date09.Name = "lbl_Date09"
        Me.lbl_Date09.Style = "font-weight: bold; text-align: right; vertical-align: bottom"
        Me.lbl_Date09.Text = Nothing
        Me.lbl_Date09.Top = 0.0625!
        Me.lbl_Date09.Width = 0.75!
        '
        'GroupFtr
        '
        Me.GroupFtr.Height = 0.02083333!
        Me.GroupFtr.KeepTogether = True
        Me.GroupFtr.Name = "GroupFtr"
        '
        'RptImmunzDtl
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0!
        Me.PageSettings.Margins.Left = 0!
        Me.PageSettings.Margins.Right = 0!
        Me.PageSettings.Margins.Top = 0!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.3!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.GroupHdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFtr)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font" &
            "-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.txt_Immun_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ImmNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Immun_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents GroupHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents txt_Immun_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Date8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Immun_Name As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date01 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date02 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date03 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date04 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date05 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date06 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date07 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date08 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date09 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_ImmNotes As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
