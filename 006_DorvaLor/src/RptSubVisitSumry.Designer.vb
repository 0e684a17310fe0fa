<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptSubVisitSumry
    Inherits DorvaLor.NABaseSubRpt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Report overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer. 
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptSubVisitSumry))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Type = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_TimeIn = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_TimeOut = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_NurseInits = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_ReleasedTo = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_TimeIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_TimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_NurseInits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ReleasedTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.02083333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Type, Me.lbl_Date, Me.lbl_TimeIn, Me.lbl_TimeOut, Me.txt_Notes, Me.txt_StudName, Me.lbl_NurseInits, Me.txt_ReleasedTo})
        Me.Detail.Height = 0.2604167!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'lbl_Type
        '
        Me.lbl_Type.Height = 0.1875!
        Me.lbl_Type.HyperLink = Nothing
        Me.lbl_Type.Left = 1.5!
        Me.lbl_Type.Name = "lbl_Type"
        Me.lbl_Type.Style = ""
        Me.lbl_Type.Text = Nothing
        Me.lbl_Type.Top = 0.0625!
        Me.lbl_Type.Width = 0.5!
        '
        'lbl_Date
        '
        Me.lbl_Date.Height = 0.1875!
        Me.lbl_Date.HyperLink = Nothing
        Me.lbl_Date.Left = 2.0!
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Style = "text-align: right"
        Me.lbl_Date.Text = Nothing
        Me.lbl_Date.Top = 0.0625!
        Me.lbl_Date.Width = 0.6875!
        '
        'lbl_TimeIn
        '
        Me.lbl_TimeIn.Height = 0.1875!
        Me.lbl_TimeIn.HyperLink = Nothing
        Me.lbl_TimeIn.Left = 2.687!
        Me.lbl_TimeIn.MultiLine = False
        Me.lbl_TimeIn.Name = "lbl_TimeIn"
        Me.lbl_TimeIn.Style = "text-align: right"
        Me.lbl_TimeIn.Text = Nothing
        Me.lbl_TimeIn.Top = 0.062!
        Me.lbl_TimeIn.Width = 0.5625!
        '
        'lbl_TimeOut
        '
        Me.lbl_TimeOut.Height = 0.1875!
        Me.lbl_TimeOut.HyperLink = Nothing
        Me.lbl_TimeOut.Left = 3.25!
        Me.lbl_TimeOut.MultiLine = False
        Me.lbl_TimeOut.Name = "lbl_TimeOut"
        Me.lbl_TimeOut.Style = "text-align: right"
        Me.lbl_TimeOut.Text = Nothing
        Me.lbl_TimeOut.Top = 0.0625!
        Me.lbl_TimeOut.Width = 0.625!
        '
        'txt_Notes
        '
        Me.txt_Notes.Height = 0.188!
        Me.txt_Notes.Left = 5.1875!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.0625!
        Me.txt_Notes.Width = 2.15!
        '
        'txt_StudName
        '
        Me.txt_StudName.Height = 0.1875!
        Me.txt_StudName.Left = 0.0!
        Me.txt_StudName.Name = "txt_StudName"
        Me.txt_StudName.Text = Nothing
        Me.txt_StudName.Top = 0.0625!
        Me.txt_StudName.Width = 1.5!
        '
        'lbl_NurseInits
        '
        Me.lbl_NurseInits.Height = 0.1875!
        Me.lbl_NurseInits.HyperLink = Nothing
        Me.lbl_NurseInits.Left = 4.75!
        Me.lbl_NurseInits.MultiLine = False
        Me.lbl_NurseInits.Name = "lbl_NurseInits"
        Me.lbl_NurseInits.Style = ""
        Me.lbl_NurseInits.Text = Nothing
        Me.lbl_NurseInits.Top = 0.0625!
        Me.lbl_NurseInits.Width = 0.4375!
        '
        'txt_ReleasedTo
        '
        Me.txt_ReleasedTo.Height = 0.1875!
        Me.txt_ReleasedTo.Left = 3.875!
        Me.txt_ReleasedTo.Name = "txt_ReleasedTo"
        Me.txt_ReleasedTo.Style = "text-align: center"
        Me.txt_ReleasedTo.Text = Nothing
        Me.txt_ReleasedTo.Top = 0.0625!
        Me.txt_ReleasedTo.Width = 0.875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.03125!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptSubVisitSumry
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.375!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_TimeIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_TimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_NurseInits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ReleasedTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lbl_Type As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_TimeIn As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_TimeOut As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_NurseInits As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_ReleasedTo As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
