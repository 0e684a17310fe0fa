<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptDiabetesDtl
    Inherits NABaseSQLRpt

    Public Sub New()
        MyBase.New()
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptDiabetesDtl))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BloodSugar = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Time = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Day = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Ketones = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BloodSugar2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GrpHdrTitles = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_Date1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Notes = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Pre1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.tbl_Time = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Pre2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GrpFtrTitles = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BloodSugar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ketones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BloodSugar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Pre1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbl_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Pre2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Date, Me.txt_BloodSugar, Me.txt_Notes, Me.txt_Time, Me.txt_Day, Me.txt_Ketones, Me.txt_BloodSugar2})
        Me.Detail.Height = 0.1979167!
        Me.Detail.KeepTogether = True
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
        Me.txt_Date.Left = 0.9375!
        Me.txt_Date.MultiLine = False
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Style = ""
        Me.txt_Date.Text = Nothing
        Me.txt_Date.Top = 0!
        Me.txt_Date.Width = 1.0!
        '
        'txt_BloodSugar
        '
        Me.txt_BloodSugar.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_BloodSugar.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BloodSugar.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_BloodSugar.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BloodSugar.Border.RightColor = System.Drawing.Color.Black
        Me.txt_BloodSugar.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BloodSugar.Border.TopColor = System.Drawing.Color.Black
        Me.txt_BloodSugar.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BloodSugar.CanGrow = False
        Me.txt_BloodSugar.Height = 0.1875!
        Me.txt_BloodSugar.Left = 2.625!
        Me.txt_BloodSugar.MultiLine = False
        Me.txt_BloodSugar.Name = "txt_BloodSugar"
        Me.txt_BloodSugar.Style = "text-align: right; "
        Me.txt_BloodSugar.Text = Nothing
        Me.txt_BloodSugar.Top = 0!
        Me.txt_BloodSugar.Width = 0.5625!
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
        Me.txt_Notes.Height = 0.188!
        Me.txt_Notes.Left = 4.5625!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = ""
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0!
        Me.txt_Notes.Width = 2.75!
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
        Me.txt_Time.Left = 1.9375!
        Me.txt_Time.MultiLine = False
        Me.txt_Time.Name = "txt_Time"
        Me.txt_Time.Style = "text-align: right; "
        Me.txt_Time.Text = Nothing
        Me.txt_Time.Top = 0!
        Me.txt_Time.Width = 0.625!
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
        Me.txt_Day.Left = 0.0625!
        Me.txt_Day.MultiLine = False
        Me.txt_Day.Name = "txt_Day"
        Me.txt_Day.Style = ""
        Me.txt_Day.Text = Nothing
        Me.txt_Day.Top = 0!
        Me.txt_Day.Width = 0.8125!
        '
        'txt_Ketones
        '
        Me.txt_Ketones.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Ketones.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Ketones.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Ketones.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Ketones.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Ketones.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Ketones.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Ketones.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Ketones.CanGrow = False
        Me.txt_Ketones.Height = 0.1875!
        Me.txt_Ketones.Left = 3.8125!
        Me.txt_Ketones.MultiLine = False
        Me.txt_Ketones.Name = "txt_Ketones"
        Me.txt_Ketones.Style = "text-align: center; "
        Me.txt_Ketones.Text = Nothing
        Me.txt_Ketones.Top = 0!
        Me.txt_Ketones.Width = 0.75!
        '
        'txt_BloodSugar2
        '
        Me.txt_BloodSugar2.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_BloodSugar2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BloodSugar2.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_BloodSugar2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BloodSugar2.Border.RightColor = System.Drawing.Color.Black
        Me.txt_BloodSugar2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BloodSugar2.Border.TopColor = System.Drawing.Color.Black
        Me.txt_BloodSugar2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BloodSugar2.CanGrow = False
        Me.txt_BloodSugar2.Height = 0.1875!
        Me.txt_BloodSugar2.Left = 3.25!
        Me.txt_BloodSugar2.MultiLine = False
        Me.txt_BloodSugar2.Name = "txt_BloodSugar2"
        Me.txt_BloodSugar2.Style = "text-align: right; "
        Me.txt_BloodSugar2.Text = Nothing
        Me.txt_BloodSugar2.Top = 0!
        Me.txt_BloodSugar2.Width = 0.5625!
        '
        'GrpHdrTitles
        '
        Me.GrpHdrTitles.ColumnLayout = False
        Me.GrpHdrTitles.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date1, Me.lin_Header2, Me.lbl_Notes, Me.lbl_Pre1, Me.tbl_Time, Me.lbl_Day, Me.lbl_Pre2, Me.Label1})
        Me.GrpHdrTitles.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.FirstDetail
        Me.GrpHdrTitles.Height = 0.3229167!
        Me.GrpHdrTitles.KeepTogether = True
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
        Me.lbl_Date1.Left = 0.9375!
        Me.lbl_Date1.MultiLine = False
        Me.lbl_Date1.Name = "lbl_Date1"
        Me.lbl_Date1.Style = ""
        Me.lbl_Date1.Text = "Date"
        Me.lbl_Date1.Top = 0.125!
        Me.lbl_Date1.Width = 1.0!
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
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 0.3125!
        Me.lin_Header2.Width = 7.375!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.4375!
        Me.lin_Header2.Y1 = 0.3125!
        Me.lin_Header2.Y2 = 0.3125!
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
        Me.lbl_Notes.Height = 0.188!
        Me.lbl_Notes.HyperLink = Nothing
        Me.lbl_Notes.Left = 4.6875!
        Me.lbl_Notes.MultiLine = False
        Me.lbl_Notes.Name = "lbl_Notes"
        Me.lbl_Notes.Style = ""
        Me.lbl_Notes.Text = "Notes"
        Me.lbl_Notes.Top = 0.125!
        Me.lbl_Notes.Width = 2.5!
        '
        'lbl_Pre1
        '
        Me.lbl_Pre1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Pre1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pre1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Pre1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pre1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Pre1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pre1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Pre1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pre1.Height = 0.3125!
        Me.lbl_Pre1.HyperLink = Nothing
        Me.lbl_Pre1.Left = 2.5625!
        Me.lbl_Pre1.Name = "lbl_Pre1"
        Me.lbl_Pre1.Style = "text-align: right; "
        Me.lbl_Pre1.Text = "BS (initial)"
        Me.lbl_Pre1.Top = 0!
        Me.lbl_Pre1.Width = 0.625!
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
        Me.tbl_Time.Left = 1.9375!
        Me.tbl_Time.MultiLine = False
        Me.tbl_Time.Name = "tbl_Time"
        Me.tbl_Time.Style = "text-align: right; "
        Me.tbl_Time.Text = "Time-In"
        Me.tbl_Time.Top = 0.125!
        Me.tbl_Time.Width = 0.625!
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
        Me.lbl_Day.Left = 0.0625!
        Me.lbl_Day.MultiLine = False
        Me.lbl_Day.Name = "lbl_Day"
        Me.lbl_Day.Style = ""
        Me.lbl_Day.Text = "Day"
        Me.lbl_Day.Top = 0.125!
        Me.lbl_Day.Width = 0.8125!
        '
        'lbl_Pre2
        '
        Me.lbl_Pre2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Pre2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pre2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Pre2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pre2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Pre2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pre2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Pre2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Pre2.Height = 0.1875!
        Me.lbl_Pre2.HyperLink = Nothing
        Me.lbl_Pre2.Left = 3.8125!
        Me.lbl_Pre2.MultiLine = False
        Me.lbl_Pre2.Name = "lbl_Pre2"
        Me.lbl_Pre2.Style = "text-align: center; "
        Me.lbl_Pre2.Text = "Ketones"
        Me.lbl_Pre2.Top = 0.125!
        Me.lbl_Pre2.Width = 0.75!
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
        Me.Label1.Height = 0.3125!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 3.1875!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: right; "
        Me.Label1.Text = "BS (repeat)"
        Me.Label1.Top = 0!
        Me.Label1.Width = 0.625!
        '
        'GrpFtrTitles
        '
        Me.GrpFtrTitles.Height = 0.02083333!
        Me.GrpFtrTitles.KeepTogether = True
        Me.GrpFtrTitles.Name = "GrpFtrTitles"
        '
        'RptDiabetesDtl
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
                    "l; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic" &
                    "; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BloodSugar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ketones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BloodSugar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Pre1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbl_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Pre2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Friend WithEvents GrpHdrTitles As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtrTitles As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BloodSugar As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Time As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Day As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Date1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Notes As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Pre1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents tbl_Time As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Day As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Ketones As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Pre2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_BloodSugar2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
