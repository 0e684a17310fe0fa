Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class RptPulseOxDtl
    Inherits NABaseSQLRpt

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

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Friend WithEvents GrpHdrTitles As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Pre As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Post As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Time As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Day As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Date1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dia As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Sys As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents tbl_Time As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Day As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Notes As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Resp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Resp As GrapeCity.ActiveReports.SectionReportModel.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptPulseOxDtl))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Pre = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Post = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Time = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Day = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GrpHdrTitles = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_Date1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dia = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Sys = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.tbl_Time = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Notes = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GrpFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.lbl_Resp = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Resp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Pre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Post, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Sys, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbl_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Resp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Resp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Date, Me.txt_Pre, Me.txt_Post, Me.txt_Time, Me.txt_Day, Me.txt_Notes, Me.txt_Resp})
        Me.Detail.Height = 0.2083333!
        Me.Detail.Name = "Detail"
        '
        'txt_Date
        '
        Me.txt_Date.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Date.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Date.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Date.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Date.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.CanGrow = False
        Me.txt_Date.Height = 0.1875!
        Me.txt_Date.Left = 1.25!
        Me.txt_Date.MultiLine = False
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Style = "ddo-char-set: 0; "
        Me.txt_Date.Text = Nothing
        Me.txt_Date.Top = 0.0!
        Me.txt_Date.Width = 1.25!
        '
        'txt_Pre
        '
        Me.txt_Pre.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Pre.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Pre.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Pre.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Pre.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Pre.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Pre.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Pre.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Pre.CanGrow = False
        Me.txt_Pre.Height = 0.1875!
        Me.txt_Pre.Left = 3.375!
        Me.txt_Pre.MultiLine = False
        Me.txt_Pre.Name = "txt_Pre"
        Me.txt_Pre.Style = "ddo-char-set: 0; text-align: right; "
        Me.txt_Pre.Text = Nothing
        Me.txt_Pre.Top = 0.0!
        Me.txt_Pre.Width = 0.4375!
        '
        'txt_Post
        '
        Me.txt_Post.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Post.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Post.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Post.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Post.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Post.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Post.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Post.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Post.CanGrow = False
        Me.txt_Post.Height = 0.1875!
        Me.txt_Post.Left = 3.875!
        Me.txt_Post.MultiLine = False
        Me.txt_Post.Name = "txt_Post"
        Me.txt_Post.Style = "ddo-char-set: 0; text-align: right; "
        Me.txt_Post.Text = Nothing
        Me.txt_Post.Top = 0.0!
        Me.txt_Post.Width = 0.625!
        '
        'txt_Time
        '
        Me.txt_Time.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Time.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Time.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Time.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Time.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Time.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Time.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Time.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Time.CanGrow = False
        Me.txt_Time.Height = 0.1875!
        Me.txt_Time.Left = 2.5625!
        Me.txt_Time.MultiLine = False
        Me.txt_Time.Name = "txt_Time"
        Me.txt_Time.Style = "ddo-char-set: 0; text-align: right; "
        Me.txt_Time.Text = Nothing
        Me.txt_Time.Top = 0.0!
        Me.txt_Time.Width = 0.75!
        '
        'txt_Day
        '
        Me.txt_Day.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Day.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Day.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Day.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Day.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Day.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Day.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Day.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Day.CanGrow = False
        Me.txt_Day.Height = 0.1875!
        Me.txt_Day.Left = 0.3125!
        Me.txt_Day.MultiLine = False
        Me.txt_Day.Name = "txt_Day"
        Me.txt_Day.Style = "ddo-char-set: 0; "
        Me.txt_Day.Text = Nothing
        Me.txt_Day.Top = 0.0!
        Me.txt_Day.Width = 0.875!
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
        Me.txt_Notes.Left = 5.0625!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = "ddo-char-set: 0; "
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.0!
        Me.txt_Notes.Width = 1.375!
        '
        'GrpHdrTitles
        '
        Me.GrpHdrTitles.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date1, Me.lbl_Dia, Me.lbl_Sys, Me.tbl_Time, Me.lbl_Day, Me.lin_Header2, Me.lbl_Notes, Me.lbl_Resp})
        Me.GrpHdrTitles.Height = 0.2708333!
        Me.GrpHdrTitles.Name = "GrpHdrTitles"
        '
        'lbl_Date1
        '
        Me.lbl_Date1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date1.Height = 0.1875!
        Me.lbl_Date1.HyperLink = Nothing
        Me.lbl_Date1.Left = 1.25!
        Me.lbl_Date1.MultiLine = False
        Me.lbl_Date1.Name = "lbl_Date1"
        Me.lbl_Date1.Style = "ddo-char-set: 0; "
        Me.lbl_Date1.Text = "Date"
        Me.lbl_Date1.Top = 0.0625!
        Me.lbl_Date1.Width = 1.25!
        '
        'lbl_Dia
        '
        Me.lbl_Dia.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dia.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dia.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dia.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dia.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dia.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dia.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dia.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dia.Height = 0.1875!
        Me.lbl_Dia.HyperLink = Nothing
        Me.lbl_Dia.Left = 3.875!
        Me.lbl_Dia.MultiLine = False
        Me.lbl_Dia.Name = "lbl_Dia"
        Me.lbl_Dia.Style = "ddo-char-set: 0; text-align: right; "
        Me.lbl_Dia.Text = "Pulse Ox"
        Me.lbl_Dia.Top = 0.0625!
        Me.lbl_Dia.Width = 0.625!
        '
        'lbl_Sys
        '
        Me.lbl_Sys.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Sys.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Sys.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Sys.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Sys.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Sys.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Sys.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Sys.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Sys.Height = 0.1875!
        Me.lbl_Sys.HyperLink = Nothing
        Me.lbl_Sys.Left = 3.375!
        Me.lbl_Sys.MultiLine = False
        Me.lbl_Sys.Name = "lbl_Sys"
        Me.lbl_Sys.Style = "ddo-char-set: 0; text-align: right; "
        Me.lbl_Sys.Text = "Pulse"
        Me.lbl_Sys.Top = 0.0625!
        Me.lbl_Sys.Width = 0.4375!
        '
        'tbl_Time
        '
        Me.tbl_Time.Border.BottomColor = System.Drawing.Color.Black
        Me.tbl_Time.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.tbl_Time.Border.LeftColor = System.Drawing.Color.Black
        Me.tbl_Time.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.tbl_Time.Border.RightColor = System.Drawing.Color.Black
        Me.tbl_Time.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.tbl_Time.Border.TopColor = System.Drawing.Color.Black
        Me.tbl_Time.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.tbl_Time.Height = 0.1875!
        Me.tbl_Time.HyperLink = Nothing
        Me.tbl_Time.Left = 2.5625!
        Me.tbl_Time.MultiLine = False
        Me.tbl_Time.Name = "tbl_Time"
        Me.tbl_Time.Style = "ddo-char-set: 0; text-align: right; "
        Me.tbl_Time.Text = "Time-In"
        Me.tbl_Time.Top = 0.0625!
        Me.tbl_Time.Width = 0.75!
        '
        'lbl_Day
        '
        Me.lbl_Day.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day.Height = 0.1875!
        Me.lbl_Day.HyperLink = Nothing
        Me.lbl_Day.Left = 0.3125!
        Me.lbl_Day.MultiLine = False
        Me.lbl_Day.Name = "lbl_Day"
        Me.lbl_Day.Style = "ddo-char-set: 0; "
        Me.lbl_Day.Text = "Day"
        Me.lbl_Day.Top = 0.0625!
        Me.lbl_Day.Width = 0.875!
        '
        'lin_Header2
        '
        Me.lin_Header2.Border.BottomColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.LeftColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.RightColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.TopColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Height = 0.0!
        Me.lin_Header2.Left = 0.3125!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 0.25!
        Me.lin_Header2.Width = 6.125!
        Me.lin_Header2.X1 = 0.3125!
        Me.lin_Header2.X2 = 6.4375!
        Me.lin_Header2.Y1 = 0.25!
        Me.lin_Header2.Y2 = 0.25!
        '
        'lbl_Notes
        '
        Me.lbl_Notes.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Notes.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Notes.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Notes.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Notes.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Notes.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Notes.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Notes.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Notes.Height = 0.1875!
        Me.lbl_Notes.HyperLink = Nothing
        Me.lbl_Notes.Left = 5.125!
        Me.lbl_Notes.MultiLine = False
        Me.lbl_Notes.Name = "lbl_Notes"
        Me.lbl_Notes.Style = "ddo-char-set: 0; "
        Me.lbl_Notes.Text = "Notes"
        Me.lbl_Notes.Top = 0.0625!
        Me.lbl_Notes.Width = 1.3125!
        '
        'GrpFtr
        '
        Me.GrpFtr.Height = 0.0!
        Me.GrpFtr.Name = "GrpFtr"
        '
        'lbl_Resp
        '
        Me.lbl_Resp.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Resp.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Resp.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Resp.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Resp.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Resp.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Resp.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Resp.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Resp.Height = 0.1875!
        Me.lbl_Resp.HyperLink = Nothing
        Me.lbl_Resp.Left = 4.5625!
        Me.lbl_Resp.MultiLine = False
        Me.lbl_Resp.Name = "lbl_Resp"
        Me.lbl_Resp.Style = "ddo-char-set: 0; text-align: right; "
        Me.lbl_Resp.Text = "Resp"
        Me.lbl_Resp.Top = 0.0625!
        Me.lbl_Resp.Width = 0.4375!
        '
        'txt_Resp
        '
        Me.txt_Resp.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Resp.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Resp.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Resp.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Resp.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Resp.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Resp.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Resp.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Resp.CanGrow = False
        Me.txt_Resp.Height = 0.1875!
        Me.txt_Resp.Left = 4.5625!
        Me.txt_Resp.MultiLine = False
        Me.txt_Resp.Name = "txt_Resp"
        Me.txt_Resp.Style = "ddo-char-set: 0; text-align: right; "
        Me.txt_Resp.Text = Nothing
        Me.txt_Resp.Top = 0.0!
        Me.txt_Resp.Width = 0.4375!
        '
        'RptPulseOxDtl
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 6.510417!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.GrpHdrTitles)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GrpFtr)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Pre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Post, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Sys, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbl_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Resp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Resp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
End Class
