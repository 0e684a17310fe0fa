<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptProcsDtl
    Inherits GrapeCity.ActiveReports.SectionReport

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptProcsDtl))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Proc1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Proc = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Proc4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_StartTime = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Proc2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_EndTime = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Proc3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Performer = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Lin_Proc = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Proc6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Proc1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Proc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Proc4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StartTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Proc2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_EndTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Proc3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Performer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Proc6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.01041667!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Proc1, Me.txt_Proc, Me.lbl_Proc4, Me.txt_StartTime, Me.lbl_Proc2, Me.txt_EndTime, Me.lbl_Proc3, Me.txt_Performer, Me.Lin_Proc, Me.lbl_Proc6, Me.txt_Notes})
        Me.Detail.Height = 0.8958334!
        Me.Detail.Name = "Detail"
        '
        'lbl_Proc1
        '
        Me.lbl_Proc1.Height = 0.1875!
        Me.lbl_Proc1.HyperLink = Nothing
        Me.lbl_Proc1.Left = 0!
        Me.lbl_Proc1.MultiLine = False
        Me.lbl_Proc1.Name = "lbl_Proc1"
        Me.lbl_Proc1.Style = "text-align: right"
        Me.lbl_Proc1.Text = "Procedure:"
        Me.lbl_Proc1.Top = 0!
        Me.lbl_Proc1.Width = 0.9375!
        '
        'txt_Proc
        '
        Me.txt_Proc.CanGrow = False
        Me.txt_Proc.Height = 0.1875!
        Me.txt_Proc.Left = 1.0!
        Me.txt_Proc.MultiLine = False
        Me.txt_Proc.Name = "txt_Proc"
        Me.txt_Proc.Text = Nothing
        Me.txt_Proc.Top = 0!
        Me.txt_Proc.Width = 3.9375!
        '
        'lbl_Proc4
        '
        Me.lbl_Proc4.Height = 0.1875!
        Me.lbl_Proc4.HyperLink = Nothing
        Me.lbl_Proc4.Left = 0!
        Me.lbl_Proc4.MultiLine = False
        Me.lbl_Proc4.Name = "lbl_Proc4"
        Me.lbl_Proc4.Style = "text-align: right"
        Me.lbl_Proc4.Text = "Start Time:"
        Me.lbl_Proc4.Top = 0.1875!
        Me.lbl_Proc4.Width = 0.9375!
        '
        'txt_StartTime
        '
        Me.txt_StartTime.Height = 0.1875!
        Me.txt_StartTime.Left = 1.0!
        Me.txt_StartTime.MultiLine = False
        Me.txt_StartTime.Name = "txt_StartTime"
        Me.txt_StartTime.Text = Nothing
        Me.txt_StartTime.Top = 0.1875!
        Me.txt_StartTime.Width = 1.3125!
        '
        'lbl_Proc2
        '
        Me.lbl_Proc2.Height = 0.1875!
        Me.lbl_Proc2.HyperLink = Nothing
        Me.lbl_Proc2.Left = 0!
        Me.lbl_Proc2.MultiLine = False
        Me.lbl_Proc2.Name = "lbl_Proc2"
        Me.lbl_Proc2.Style = "text-align: right"
        Me.lbl_Proc2.Text = "End Time:"
        Me.lbl_Proc2.Top = 0.375!
        Me.lbl_Proc2.Width = 0.9375!
        '
        'txt_EndTime
        '
        Me.txt_EndTime.Height = 0.1875!
        Me.txt_EndTime.Left = 1.0!
        Me.txt_EndTime.MultiLine = False
        Me.txt_EndTime.Name = "txt_EndTime"
        Me.txt_EndTime.Text = Nothing
        Me.txt_EndTime.Top = 0.375!
        Me.txt_EndTime.Width = 1.3125!
        '
        'lbl_Proc3
        '
        Me.lbl_Proc3.Height = 0.1875!
        Me.lbl_Proc3.HyperLink = Nothing
        Me.lbl_Proc3.Left = 0!
        Me.lbl_Proc3.MultiLine = False
        Me.lbl_Proc3.Name = "lbl_Proc3"
        Me.lbl_Proc3.Style = "text-align: right"
        Me.lbl_Proc3.Text = "Performed by:"
        Me.lbl_Proc3.Top = 0.562!
        Me.lbl_Proc3.Width = 0.9375!
        '
        'txt_Performer
        '
        Me.txt_Performer.Height = 0.1875!
        Me.txt_Performer.Left = 1.0!
        Me.txt_Performer.Name = "txt_Performer"
        Me.txt_Performer.Text = Nothing
        Me.txt_Performer.Top = 0.562!
        Me.txt_Performer.Width = 1.5!
        '
        'Lin_Proc
        '
        Me.Lin_Proc.Height = 0!
        Me.Lin_Proc.Left = 0.062!
        Me.Lin_Proc.LineWeight = 1.0!
        Me.Lin_Proc.Name = "Lin_Proc"
        Me.Lin_Proc.Top = 0.812!
        Me.Lin_Proc.Width = 6.25!
        Me.Lin_Proc.X1 = 0.062!
        Me.Lin_Proc.X2 = 6.312!
        Me.Lin_Proc.Y1 = 0.812!
        Me.Lin_Proc.Y2 = 0.812!
        '
        'lbl_Proc6
        '
        Me.lbl_Proc6.Height = 0.1875!
        Me.lbl_Proc6.HyperLink = Nothing
        Me.lbl_Proc6.Left = 2.656!
        Me.lbl_Proc6.MultiLine = False
        Me.lbl_Proc6.Name = "lbl_Proc6"
        Me.lbl_Proc6.Style = "font-weight: bold; text-align: right"
        Me.lbl_Proc6.Text = "Notes:"
        Me.lbl_Proc6.Top = 0.188!
        Me.lbl_Proc6.Width = 0.7810001!
        '
        'txt_Notes
        '
        Me.txt_Notes.Height = 0.3750001!
        Me.txt_Notes.Left = 2.562!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.375!
        Me.txt_Notes.Width = 3.75!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptProcsDtl
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Proc1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Proc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Proc4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StartTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Proc2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_EndTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Proc3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Performer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Proc6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Proc1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Proc As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Proc4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_StartTime As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Proc2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_EndTime As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Proc3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Performer As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Lin_Proc As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Proc6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
