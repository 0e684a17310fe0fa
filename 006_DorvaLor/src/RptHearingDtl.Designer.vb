<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptHearingDtl
    Inherits NABaseSubRpt

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptHearingDtl))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_dbLvl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Pass = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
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
        Me.GroupFooter1 = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_dbLvl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Pass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date, Me.lbl_dbLvl, Me.lbl_Pass, Me.txt_Notes, Me.txt_By, Me.txt_Disp})
        Me.Detail.Height = 0.25!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'lbl_Date
        '
        Me.lbl_Date.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Height = 0.1875!
        Me.lbl_Date.HyperLink = Nothing
        Me.lbl_Date.Left = 0!
        Me.lbl_Date.MultiLine = False
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Style = "text-align: center; "
        Me.lbl_Date.Text = Nothing
        Me.lbl_Date.Top = 0.0625!
        Me.lbl_Date.Width = 0.75!
        '
        'lbl_dbLvl
        '
        Me.lbl_dbLvl.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_dbLvl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_dbLvl.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_dbLvl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_dbLvl.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_dbLvl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_dbLvl.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_dbLvl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_dbLvl.Height = 0.1875!
        Me.lbl_dbLvl.HyperLink = Nothing
        Me.lbl_dbLvl.Left = 2.375!
        Me.lbl_dbLvl.MultiLine = False
        Me.lbl_dbLvl.Name = "lbl_dbLvl"
        Me.lbl_dbLvl.Style = "text-align: center; "
        Me.lbl_dbLvl.Text = Nothing
        Me.lbl_dbLvl.Top = 0.0625!
        Me.lbl_dbLvl.Width = 0.6875!
        '
        'lbl_Pass
        '
        Me.lbl_Pass.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Pass.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pass.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Pass.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pass.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Pass.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pass.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Pass.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pass.Height = 0.1875!
        Me.lbl_Pass.HyperLink = Nothing
        Me.lbl_Pass.Left = 3.125!
        Me.lbl_Pass.MultiLine = False
        Me.lbl_Pass.Name = "lbl_Pass"
        Me.lbl_Pass.Style = "text-align: center; "
        Me.lbl_Pass.Text = Nothing
        Me.lbl_Pass.Top = 0.0625!
        Me.lbl_Pass.Width = 0.6875!
        '
        'txt_Notes
        '
        Me.txt_Notes.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 4.8125!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = "ddo-char-set: 0; "
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.0625!
        Me.txt_Notes.Width = 2.4375!
        '
        'txt_By
        '
        Me.txt_By.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_By.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_By.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.RightColor = System.Drawing.Color.Black
        Me.txt_By.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.TopColor = System.Drawing.Color.Black
        Me.txt_By.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.CanShrink = True
        Me.txt_By.Height = 0.1875!
        Me.txt_By.Left = 0.8125!
        Me.txt_By.Name = "txt_By"
        Me.txt_By.Style = "ddo-char-set: 0; "
        Me.txt_By.Text = Nothing
        Me.txt_By.Top = 0.0625!
        Me.txt_By.Width = 1.5!
        '
        'txt_Disp
        '
        Me.txt_Disp.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.CanShrink = True
        Me.txt_Disp.Height = 0.1875!
        Me.txt_Disp.Left = 3.875!
        Me.txt_Disp.Name = "txt_Disp"
        Me.txt_Disp.Style = "ddo-char-set: 0; text-align: center; "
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
        Me.GroupHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.Label7})
        Me.GroupHeader1.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.FirstDetail
        Me.GroupHeader1.Height = 0.4479167!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'Label1
        '
        Me.Label1.Border.BottomColor = System.Drawing.Color.Black
        Me.Label1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.LeftColor = System.Drawing.Color.Black
        Me.Label1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.RightColor = System.Drawing.Color.Black
        Me.Label1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label1.Border.TopColor = System.Drawing.Color.Black
        Me.Label1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.8125!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: left; font-weight: bold; "
        Me.Label1.Text = "Screened by"
        Me.Label1.Top = 0.25!
        Me.Label1.Width = 1.0!
        '
        'Label2
        '
        Me.Label2.Border.BottomColor = System.Drawing.Color.Black
        Me.Label2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.LeftColor = System.Drawing.Color.Black
        Me.Label2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.RightColor = System.Drawing.Color.Black
        Me.Label2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.TopColor = System.Drawing.Color.Black
        Me.Label2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 3.875!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "text-align: center; font-weight: bold; "
        Me.Label2.Text = "Disposition"
        Me.Label2.Top = 0.25!
        Me.Label2.Width = 0.875!
        '
        'Label3
        '
        Me.Label3.Border.BottomColor = System.Drawing.Color.Black
        Me.Label3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.LeftColor = System.Drawing.Color.Black
        Me.Label3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.RightColor = System.Drawing.Color.Black
        Me.Label3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.TopColor = System.Drawing.Color.Black
        Me.Label3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0!
        Me.Label3.MultiLine = False
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "text-align: center; font-weight: bold; "
        Me.Label3.Text = "   Date   "
        Me.Label3.Top = 0.25!
        Me.Label3.Width = 0.75!
        '
        'Label4
        '
        Me.Label4.Border.BottomColor = System.Drawing.Color.Black
        Me.Label4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.LeftColor = System.Drawing.Color.Black
        Me.Label4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.RightColor = System.Drawing.Color.Black
        Me.Label4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.TopColor = System.Drawing.Color.Black
        Me.Label4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 2.375!
        Me.Label4.MultiLine = False
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "text-align: center; font-weight: bold; "
        Me.Label4.Text = "dB Level"
        Me.Label4.Top = 0.25!
        Me.Label4.Width = 0.6875!
        '
        'Label5
        '
        Me.Label5.Border.BottomColor = System.Drawing.Color.Black
        Me.Label5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.LeftColor = System.Drawing.Color.Black
        Me.Label5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.RightColor = System.Drawing.Color.Black
        Me.Label5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.TopColor = System.Drawing.Color.Black
        Me.Label5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label5.Height = 0.1875!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 3.125!
        Me.Label5.MultiLine = False
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "text-align: center; font-weight: bold; "
        Me.Label5.Text = "Result"
        Me.Label5.Top = 0.25!
        Me.Label5.Width = 0.6875!
        '
        'Label6
        '
        Me.Label6.Border.BottomColor = System.Drawing.Color.Black
        Me.Label6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.LeftColor = System.Drawing.Color.Black
        Me.Label6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.RightColor = System.Drawing.Color.Black
        Me.Label6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.TopColor = System.Drawing.Color.Black
        Me.Label6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label6.Height = 0.25!
        Me.Label6.HyperLink = Nothing
        Me.Label6.Left = 0!
        Me.Label6.MultiLine = False
        Me.Label6.Name = "Label6"
        Me.Label6.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label6.Text = "Screenings: Hearing"
        Me.Label6.Top = 0!
        Me.Label6.Width = 1.9375!
        '
        'Label7
        '
        Me.Label7.Border.BottomColor = System.Drawing.Color.Black
        Me.Label7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.LeftColor = System.Drawing.Color.Black
        Me.Label7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.RightColor = System.Drawing.Color.Black
        Me.Label7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.TopColor = System.Drawing.Color.Black
        Me.Label7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label7.Height = 0.1875!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 4.8125!
        Me.Label7.MultiLine = False
        Me.Label7.Name = "Label7"
        Me.Label7.Style = "text-align: center; font-weight: bold; "
        Me.Label7.Text = "   Notes"
        Me.Label7.Top = 0.25!
        Me.Label7.Width = 0.6875!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.02083333!
        Me.GroupFooter1.KeepTogether = True
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'RptHearingDtl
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
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " &
                    "font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_dbLvl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Pass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lbl_Date As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_dbLvl As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Pass As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_By As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Disp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
