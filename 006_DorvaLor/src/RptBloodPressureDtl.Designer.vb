Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.SectionReportModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptBloodPressureDtl
    Private ARcomponents As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.ARcomponents?.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptBloodPressureDtl))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Pre = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Time = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Day = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Wt = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Resp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GrpHdrTitles = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_Date1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Sys = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.tbl_Time = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Notes = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BP = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Wt = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Resp = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GrpFtrTitles = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Pre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Resp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Sys, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbl_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Wt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Resp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Date, Me.txt_Pre, Me.txt_Time, Me.txt_Day, Me.txt_Notes, Me.txt_BP, Me.txt_Wt, Me.txt_Resp})
        Me.Detail.Height = 0.21875!
        Me.Detail.Name = "Detail"
        '
        'txt_Date
        '
        Me.txt_Date.CanGrow = False
        Me.txt_Date.Height = 0.1875!
        Me.txt_Date.Left = 0.6875!
        Me.txt_Date.MultiLine = False
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Style = "ddo-char-set: 0"
        Me.txt_Date.Text = Nothing
        Me.txt_Date.Top = 0.0!
        Me.txt_Date.Width = 1.25!
        '
        'txt_Pre
        '
        Me.txt_Pre.CanGrow = False
        Me.txt_Pre.Height = 0.1875!
        Me.txt_Pre.Left = 2.8125!
        Me.txt_Pre.MultiLine = False
        Me.txt_Pre.Name = "txt_Pre"
        Me.txt_Pre.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Pre.Text = Nothing
        Me.txt_Pre.Top = 0.0!
        Me.txt_Pre.Width = 1.0625!
        '
        'txt_Time
        '
        Me.txt_Time.CanGrow = False
        Me.txt_Time.Height = 0.1875!
        Me.txt_Time.Left = 2.0!
        Me.txt_Time.MultiLine = False
        Me.txt_Time.Name = "txt_Time"
        Me.txt_Time.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Time.Text = Nothing
        Me.txt_Time.Top = 0.0!
        Me.txt_Time.Width = 0.75!
        '
        'txt_Day
        '
        Me.txt_Day.CanGrow = False
        Me.txt_Day.Height = 0.1875!
        Me.txt_Day.Left = 0.25!
        Me.txt_Day.MultiLine = False
        Me.txt_Day.Name = "txt_Day"
        Me.txt_Day.Style = "ddo-char-set: 0"
        Me.txt_Day.Text = Nothing
        Me.txt_Day.Top = 0.0!
        Me.txt_Day.Width = 0.375!
        '
        'txt_Notes
        '
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 5.562!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = "ddo-char-set: 0"
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.0!
        Me.txt_Notes.Width = 1.7505!
        '
        'txt_BP
        '
        Me.txt_BP.CanGrow = False
        Me.txt_BP.Height = 0.1875!
        Me.txt_BP.Left = 3.937!
        Me.txt_BP.MultiLine = False
        Me.txt_BP.Name = "txt_BP"
        Me.txt_BP.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_BP.Text = Nothing
        Me.txt_BP.Top = 0.0!
        Me.txt_BP.Width = 0.4375!
        '
        'txt_Wt
        '
        Me.txt_Wt.CanGrow = False
        Me.txt_Wt.Height = 0.1875!
        Me.txt_Wt.Left = 4.444!
        Me.txt_Wt.MultiLine = False
        Me.txt_Wt.Name = "txt_Wt"
        Me.txt_Wt.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Wt.Text = Nothing
        Me.txt_Wt.Top = 0.0!
        Me.txt_Wt.Width = 0.5625!
        '
        'txt_Resp
        '
        Me.txt_Resp.CanGrow = False
        Me.txt_Resp.Height = 0.1875!
        Me.txt_Resp.Left = 5.069!
        Me.txt_Resp.MultiLine = False
        Me.txt_Resp.Name = "txt_Resp"
        Me.txt_Resp.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Resp.Text = Nothing
        Me.txt_Resp.Top = 0.0!
        Me.txt_Resp.Width = 0.4375!
        '
        'GrpHdrTitles
        '
        Me.GrpHdrTitles.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date1, Me.lbl_Sys, Me.tbl_Time, Me.lbl_Day, Me.lin_Header2, Me.lbl_Notes, Me.lbl_BP, Me.lbl_Wt, Me.lbl_Resp})
        Me.GrpHdrTitles.Height = 0.2708333!
        Me.GrpHdrTitles.Name = "GrpHdrTitles"
        '
        'lbl_Date1
        '
        Me.lbl_Date1.Height = 0.1875!
        Me.lbl_Date1.HyperLink = Nothing
        Me.lbl_Date1.Left = 0.6875!
        Me.lbl_Date1.MultiLine = False
        Me.lbl_Date1.Name = "lbl_Date1"
        Me.lbl_Date1.Style = "ddo-char-set: 0"
        Me.lbl_Date1.Text = "Date"
        Me.lbl_Date1.Top = 0.0625!
        Me.lbl_Date1.Width = 1.25!
        '
        'lbl_Sys
        '
        Me.lbl_Sys.Height = 0.1875!
        Me.lbl_Sys.HyperLink = Nothing
        Me.lbl_Sys.Left = 2.8125!
        Me.lbl_Sys.MultiLine = False
        Me.lbl_Sys.Name = "lbl_Sys"
        Me.lbl_Sys.Style = "text-align: center; ddo-char-set: 0"
        Me.lbl_Sys.Text = "Blood Pressure"
        Me.lbl_Sys.Top = 0.0625!
        Me.lbl_Sys.Width = 1.0625!
        '
        'tbl_Time
        '
        Me.tbl_Time.Height = 0.1875!
        Me.tbl_Time.HyperLink = Nothing
        Me.tbl_Time.Left = 2.0!
        Me.tbl_Time.MultiLine = False
        Me.tbl_Time.Name = "tbl_Time"
        Me.tbl_Time.Style = "text-align: right; ddo-char-set: 0"
        Me.tbl_Time.Text = "Time-In"
        Me.tbl_Time.Top = 0.0625!
        Me.tbl_Time.Width = 0.75!
        '
        'lbl_Day
        '
        Me.lbl_Day.Height = 0.1875!
        Me.lbl_Day.HyperLink = Nothing
        Me.lbl_Day.Left = 0.25!
        Me.lbl_Day.MultiLine = False
        Me.lbl_Day.Name = "lbl_Day"
        Me.lbl_Day.Style = "ddo-char-set: 0"
        Me.lbl_Day.Text = "Day"
        Me.lbl_Day.Top = 0.0625!
        Me.lbl_Day.Width = 0.375!
        '
        'lin_Header2
        '
        Me.lin_Header2.Height = 0.0!
        Me.lin_Header2.Left = 0.25!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 0.25!
        Me.lin_Header2.Width = 7.0625!
        Me.lin_Header2.X1 = 0.25!
        Me.lin_Header2.X2 = 7.3125!
        Me.lin_Header2.Y1 = 0.25!
        Me.lin_Header2.Y2 = 0.25!
        '
        'lbl_Notes
        '
        Me.lbl_Notes.Height = 0.1875!
        Me.lbl_Notes.HyperLink = Nothing
        Me.lbl_Notes.Left = 5.562!
        Me.lbl_Notes.MultiLine = False
        Me.lbl_Notes.Name = "lbl_Notes"
        Me.lbl_Notes.Style = "ddo-char-set: 0"
        Me.lbl_Notes.Text = "Notes"
        Me.lbl_Notes.Top = 0.062!
        Me.lbl_Notes.Width = 1.4375!
        '
        'lbl_BP
        '
        Me.lbl_BP.Height = 0.1875!
        Me.lbl_BP.HyperLink = Nothing
        Me.lbl_BP.Left = 3.937!
        Me.lbl_BP.MultiLine = False
        Me.lbl_BP.Name = "lbl_BP"
        Me.lbl_BP.Style = "text-align: right; ddo-char-set: 0"
        Me.lbl_BP.Text = "Pulse"
        Me.lbl_BP.Top = 0.062!
        Me.lbl_BP.Width = 0.4375!
        '
        'lbl_Wt
        '
        Me.lbl_Wt.Height = 0.1875!
        Me.lbl_Wt.HyperLink = Nothing
        Me.lbl_Wt.Left = 4.444!
        Me.lbl_Wt.MultiLine = False
        Me.lbl_Wt.Name = "lbl_Wt"
        Me.lbl_Wt.Style = "text-align: right; ddo-char-set: 0"
        Me.lbl_Wt.Text = "Weight"
        Me.lbl_Wt.Top = 0.062!
        Me.lbl_Wt.Width = 0.5625!
        '
        'lbl_Resp
        '
        Me.lbl_Resp.Height = 0.1875!
        Me.lbl_Resp.HyperLink = Nothing
        Me.lbl_Resp.Left = 5.069!
        Me.lbl_Resp.MultiLine = False
        Me.lbl_Resp.Name = "lbl_Resp"
        Me.lbl_Resp.Style = "text-align: right; ddo-char-set: 0"
        Me.lbl_Resp.Text = "Resp."
        Me.lbl_Resp.Top = 0.062!
        Me.lbl_Resp.Width = 0.4375!
        '
        'GrpFtrTitles
        '
        Me.GrpFtrTitles.Height = 0.0!
        Me.GrpFtrTitles.Name = "GrpFtrTitles"
        '
        'RptBloodPressureDtl
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.375!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.GrpHdrTitles)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GrpFtrTitles)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: i" &
            "talic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Pre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Resp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Sys, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbl_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Wt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Resp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents GrpHdrTitles As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtrTitles As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Pre As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Time As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Day As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Date1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Sys As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents tbl_Time As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Day As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Notes As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_BP As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Wt As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Wt As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Resp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Resp As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
