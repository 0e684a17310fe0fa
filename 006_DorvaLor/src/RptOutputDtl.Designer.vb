<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptOutputDtl
    Inherits NABaseSQLRpt

    Private ARcomponents As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptOutputDtl))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Type = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Time = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Day = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Color = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Amount = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Other = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Clar_Cons = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GrpHdrTitles = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_Date1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Notes = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Pre1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.tbl_Time = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Pre2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GrpFtrTitles = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Color, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Other, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Clar_Cons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Pre1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbl_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Pre2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Date, Me.txt_Type, Me.txt_Notes, Me.txt_Time, Me.txt_Day, Me.txt_Color, Me.txt_Amount, Me.txt_Other, Me.txt_Clar_Cons})
        Me.Detail.Height = 0.4796667!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txt_Date
        '
        Me.txt_Date.CanGrow = False
        Me.txt_Date.Height = 0.1875!
        Me.txt_Date.Left = 0.9375!
        Me.txt_Date.MultiLine = False
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Text = Nothing
        Me.txt_Date.Top = 0!
        Me.txt_Date.Width = 1.0!
        '
        'txt_Type
        '
        Me.txt_Type.CanGrow = False
        Me.txt_Type.Height = 0.1875!
        Me.txt_Type.Left = 2.625!
        Me.txt_Type.MultiLine = False
        Me.txt_Type.Name = "txt_Type"
        Me.txt_Type.Style = "text-align: left"
        Me.txt_Type.Text = Nothing
        Me.txt_Type.Top = 0!
        Me.txt_Type.Width = 0.6870003!
        '
        'txt_Notes
        '
        Me.txt_Notes.Height = 0.188!
        Me.txt_Notes.Left = 2.625!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.25!
        Me.txt_Notes.Width = 4.687!
        '
        'txt_Time
        '
        Me.txt_Time.CanGrow = False
        Me.txt_Time.Height = 0.1875!
        Me.txt_Time.Left = 1.9375!
        Me.txt_Time.MultiLine = False
        Me.txt_Time.Name = "txt_Time"
        Me.txt_Time.Style = "text-align: right"
        Me.txt_Time.Text = Nothing
        Me.txt_Time.Top = 0!
        Me.txt_Time.Width = 0.625!
        '
        'txt_Day
        '
        Me.txt_Day.CanGrow = False
        Me.txt_Day.Height = 0.1875!
        Me.txt_Day.Left = 0.0625!
        Me.txt_Day.MultiLine = False
        Me.txt_Day.Name = "txt_Day"
        Me.txt_Day.Text = Nothing
        Me.txt_Day.Top = 0!
        Me.txt_Day.Width = 0.8125!
        '
        'txt_Color
        '
        Me.txt_Color.CanGrow = False
        Me.txt_Color.Height = 0.1875!
        Me.txt_Color.Left = 4.0!
        Me.txt_Color.MultiLine = False
        Me.txt_Color.Name = "txt_Color"
        Me.txt_Color.Style = "text-align: center"
        Me.txt_Color.Text = Nothing
        Me.txt_Color.Top = 0!
        Me.txt_Color.Width = 0.9995003!
        '
        'txt_Amount
        '
        Me.txt_Amount.CanGrow = False
        Me.txt_Amount.Height = 0.1875!
        Me.txt_Amount.Left = 3.375!
        Me.txt_Amount.MultiLine = False
        Me.txt_Amount.Name = "txt_Amount"
        Me.txt_Amount.Style = "text-align: right"
        Me.txt_Amount.Text = Nothing
        Me.txt_Amount.Top = 0!
        Me.txt_Amount.Width = 0.5625!
        '
        'txt_Other
        '
        Me.txt_Other.Height = 0.2!
        Me.txt_Other.Left = 6.312!
        Me.txt_Other.Name = "txt_Other"
        Me.txt_Other.Text = Nothing
        Me.txt_Other.Top = 0!
        Me.txt_Other.Width = 1.0!
        '
        'txt_Clar_Cons
        '
        Me.txt_Clar_Cons.Height = 0.2!
        Me.txt_Clar_Cons.Left = 5.062!
        Me.txt_Clar_Cons.Name = "txt_Clar_Cons"
        Me.txt_Clar_Cons.Text = Nothing
        Me.txt_Clar_Cons.Top = 0!
        Me.txt_Clar_Cons.Width = 1.188!
        '
        'GrpHdrTitles
        '
        Me.GrpHdrTitles.ColumnLayout = False
        Me.GrpHdrTitles.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date1, Me.lin_Header2, Me.lbl_Notes, Me.lbl_Pre1, Me.tbl_Time, Me.lbl_Day, Me.lbl_Pre2, Me.Label1, Me.Label2})
        Me.GrpHdrTitles.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.FirstDetail
        Me.GrpHdrTitles.Height = 0.3229167!
        Me.GrpHdrTitles.KeepTogether = True
        Me.GrpHdrTitles.Name = "GrpHdrTitles"
        '
        'lbl_Date1
        '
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
        Me.lin_Header2.Height = 0!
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
        Me.lbl_Notes.Height = 0.313!
        Me.lbl_Notes.HyperLink = Nothing
        Me.lbl_Notes.Left = 5.062!
        Me.lbl_Notes.Name = "lbl_Notes"
        Me.lbl_Notes.Style = ""
        Me.lbl_Notes.Text = "Clarity/ Consistency"
        Me.lbl_Notes.Top = 0!
        Me.lbl_Notes.Width = 1.0625!
        '
        'lbl_Pre1
        '
        Me.lbl_Pre1.Height = 0.1875!
        Me.lbl_Pre1.HyperLink = Nothing
        Me.lbl_Pre1.Left = 2.687!
        Me.lbl_Pre1.Name = "lbl_Pre1"
        Me.lbl_Pre1.Style = "text-align: left"
        Me.lbl_Pre1.Text = "Type"
        Me.lbl_Pre1.Top = 0.125!
        Me.lbl_Pre1.Width = 0.5005!
        '
        'tbl_Time
        '
        Me.tbl_Time.Height = 0.1875!
        Me.tbl_Time.HyperLink = Nothing
        Me.tbl_Time.Left = 1.9375!
        Me.tbl_Time.MultiLine = False
        Me.tbl_Time.Name = "tbl_Time"
        Me.tbl_Time.Style = "text-align: right"
        Me.tbl_Time.Text = "Time-In"
        Me.tbl_Time.Top = 0.125!
        Me.tbl_Time.Width = 0.625!
        '
        'lbl_Day
        '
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
        Me.lbl_Pre2.Height = 0.1875!
        Me.lbl_Pre2.HyperLink = Nothing
        Me.lbl_Pre2.Left = 4.083!
        Me.lbl_Pre2.MultiLine = False
        Me.lbl_Pre2.Name = "lbl_Pre2"
        Me.lbl_Pre2.Style = "text-align: center"
        Me.lbl_Pre2.Text = "Color"
        Me.lbl_Pre2.Top = 0.135!
        Me.lbl_Pre2.Width = 0.75!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 3.312!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: right"
        Me.Label1.Text = "Amount"
        Me.Label1.Top = 0.125!
        Me.Label1.Width = 0.6254995!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 6.312!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "text-align: left"
        Me.Label2.Text = "Other"
        Me.Label2.Top = 0.125!
        Me.Label2.Width = 0.5624997!
        '
        'GrpFtrTitles
        '
        Me.GrpFtrTitles.Height = 0.02083333!
        Me.GrpFtrTitles.KeepTogether = True
        Me.GrpFtrTitles.Name = "GrpFtrTitles"
        '
        'RptOutputDtl
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.375!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.GrpHdrTitles)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GrpFtrTitles)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: n" &
            "ormal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Color, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Amount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Other, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Clar_Cons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Pre1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbl_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Pre2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Friend WithEvents GrpHdrTitles As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtrTitles As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Type As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Time As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Day As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Date1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Notes As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Pre1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents tbl_Time As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Day As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Color As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Pre2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Amount As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Other As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Clar_Cons As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
