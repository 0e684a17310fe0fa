<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptVisionDtl
    Inherits NABaseSubRpt

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer
    Friend WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lbl_Date As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_LEye As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_REye As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Chart As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Lenses As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dist As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_By As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Pass As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Disp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_BEyes0 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_BEyes1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_BEyes3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_BEyes4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_BEyes5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_BEyes6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_BEyes As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptVisionDtl))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_LEye = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_REye = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Chart = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Lenses = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dist = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_By = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Pass = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Disp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GroupHeader1 = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BEyes0 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BEyes1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BEyes3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BEyes4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BEyes5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BEyes6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GroupFooter1 = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.lbl_BEyes = New GrapeCity.ActiveReports.SectionReportModel.Label()
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_LEye, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_REye, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Lenses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Pass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BEyes0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BEyes1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BEyes3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BEyes4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BEyes5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BEyes6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BEyes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.02083333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date, Me.lbl_LEye, Me.lbl_REye, Me.lbl_Chart, Me.lbl_Lenses, Me.lbl_Dist, Me.txt_Notes, Me.txt_By, Me.lbl_Pass, Me.txt_Disp, Me.lbl_BEyes})
        Me.Detail.Height = 0.4687497!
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
        'lbl_LEye
        '
        Me.lbl_LEye.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_LEye.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_LEye.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_LEye.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_LEye.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_LEye.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_LEye.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_LEye.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_LEye.Height = 0.1875!
        Me.lbl_LEye.HyperLink = Nothing
        Me.lbl_LEye.Left = 4.6875!
        Me.lbl_LEye.MultiLine = False
        Me.lbl_LEye.Name = "lbl_LEye"
        Me.lbl_LEye.Style = "text-align: center; "
        Me.lbl_LEye.Text = Nothing
        Me.lbl_LEye.Top = 0.0625!
        Me.lbl_LEye.Width = 0.5625!
        '
        'lbl_REye
        '
        Me.lbl_REye.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_REye.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_REye.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_REye.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_REye.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_REye.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_REye.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_REye.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_REye.Height = 0.1875!
        Me.lbl_REye.HyperLink = Nothing
        Me.lbl_REye.Left = 4.125!
        Me.lbl_REye.MultiLine = False
        Me.lbl_REye.Name = "lbl_REye"
        Me.lbl_REye.Style = "text-align: center; "
        Me.lbl_REye.Text = Nothing
        Me.lbl_REye.Top = 0.0625!
        Me.lbl_REye.Width = 0.5625!
        '
        'lbl_Chart
        '
        Me.lbl_Chart.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Chart.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Chart.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Chart.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Chart.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Chart.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Chart.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Chart.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Chart.Height = 0.1875!
        Me.lbl_Chart.HyperLink = Nothing
        Me.lbl_Chart.Left = 2.5625!
        Me.lbl_Chart.MultiLine = False
        Me.lbl_Chart.Name = "lbl_Chart"
        Me.lbl_Chart.Style = "text-align: center; "
        Me.lbl_Chart.Text = Nothing
        Me.lbl_Chart.Top = 0.0625!
        Me.lbl_Chart.Width = 0.6875!
        '
        'lbl_Lenses
        '
        Me.lbl_Lenses.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Lenses.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Lenses.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Lenses.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Lenses.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Lenses.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Lenses.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Lenses.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Lenses.Height = 0.1875!
        Me.lbl_Lenses.HyperLink = Nothing
        Me.lbl_Lenses.Left = 3.3125!
        Me.lbl_Lenses.MultiLine = False
        Me.lbl_Lenses.Name = "lbl_Lenses"
        Me.lbl_Lenses.Style = "text-align: center; "
        Me.lbl_Lenses.Text = Nothing
        Me.lbl_Lenses.Top = 0.0625!
        Me.lbl_Lenses.Width = 0.75!
        '
        'lbl_Dist
        '
        Me.lbl_Dist.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dist.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dist.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dist.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dist.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dist.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dist.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dist.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dist.Height = 0.1875!
        Me.lbl_Dist.HyperLink = Nothing
        Me.lbl_Dist.Left = 2.0625!
        Me.lbl_Dist.MultiLine = False
        Me.lbl_Dist.Name = "lbl_Dist"
        Me.lbl_Dist.Style = "text-align: center; "
        Me.lbl_Dist.Text = Nothing
        Me.lbl_Dist.Top = 0.0625!
        Me.lbl_Dist.Width = 0.4375!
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
        Me.txt_Notes.CanShrink = True
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 2.8125!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = "ddo-char-set: 0; "
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.25!
        Me.txt_Notes.Width = 4.625!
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
        Me.txt_By.Width = 1.25!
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
        Me.lbl_Pass.Left = 5.875!
        Me.lbl_Pass.MultiLine = False
        Me.lbl_Pass.Name = "lbl_Pass"
        Me.lbl_Pass.Style = "text-align: center; "
        Me.lbl_Pass.Text = Nothing
        Me.lbl_Pass.Top = 0.0625!
        Me.lbl_Pass.Width = 0.625!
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
        Me.txt_Disp.Left = 6.5625!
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
        Me.GroupHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label8, Me.Label9, Me.lbl_BEyes0, Me.lbl_BEyes1, Me.lbl_BEyes3, Me.lbl_BEyes4, Me.lbl_BEyes5, Me.lbl_BEyes6, Me.Label5})
        Me.GroupHeader1.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.All
        Me.GroupHeader1.Height = 0.4375!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'Label8
        '
        Me.Label8.Border.BottomColor = System.Drawing.Color.Black
        Me.Label8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.LeftColor = System.Drawing.Color.Black
        Me.Label8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.RightColor = System.Drawing.Color.Black
        Me.Label8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.TopColor = System.Drawing.Color.Black
        Me.Label8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Height = 0.1875!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 0.8125!
        Me.Label8.MultiLine = False
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "text-align: left; font-weight: bold; "
        Me.Label8.Text = "Screened by"
        Me.Label8.Top = 0.25!
        Me.Label8.Width = 1.0!
        '
        'Label9
        '
        Me.Label9.Border.BottomColor = System.Drawing.Color.Black
        Me.Label9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.LeftColor = System.Drawing.Color.Black
        Me.Label9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.RightColor = System.Drawing.Color.Black
        Me.Label9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.TopColor = System.Drawing.Color.Black
        Me.Label9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Height = 0.1875!
        Me.Label9.HyperLink = Nothing
        Me.Label9.Left = 6.5625!
        Me.Label9.MultiLine = False
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "text-align: center; font-weight: bold; "
        Me.Label9.Text = "Disposition"
        Me.Label9.Top = 0.25!
        Me.Label9.Width = 0.875!
        '
        'lbl_BEyes0
        '
        Me.lbl_BEyes0.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_BEyes0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes0.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_BEyes0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes0.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_BEyes0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes0.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_BEyes0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes0.Height = 0.1875!
        Me.lbl_BEyes0.HyperLink = Nothing
        Me.lbl_BEyes0.Left = 0!
        Me.lbl_BEyes0.MultiLine = False
        Me.lbl_BEyes0.Name = "lbl_BEyes0"
        Me.lbl_BEyes0.Style = "text-align: center; font-weight: bold; "
        Me.lbl_BEyes0.Text = "   Date   "
        Me.lbl_BEyes0.Top = 0.25!
        Me.lbl_BEyes0.Width = 0.75!
        '
        'lbl_BEyes1
        '
        Me.lbl_BEyes1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_BEyes1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_BEyes1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_BEyes1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_BEyes1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes1.Height = 0.1875!
        Me.lbl_BEyes1.HyperLink = Nothing
        Me.lbl_BEyes1.Left = 4.125!
        Me.lbl_BEyes1.MultiLine = False
        Me.lbl_BEyes1.Name = "lbl_BEyes1"
        Me.lbl_BEyes1.Style = "text-align: center; font-weight: bold; "
        Me.lbl_BEyes1.Text = "Acuity (R/L/B)"
        Me.lbl_BEyes1.Top = 0.25!
        Me.lbl_BEyes1.Width = 1.6875!
        '
        'lbl_BEyes3
        '
        Me.lbl_BEyes3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_BEyes3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_BEyes3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_BEyes3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_BEyes3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes3.Height = 0.1875!
        Me.lbl_BEyes3.HyperLink = Nothing
        Me.lbl_BEyes3.Left = 2.5625!
        Me.lbl_BEyes3.MultiLine = False
        Me.lbl_BEyes3.Name = "lbl_BEyes3"
        Me.lbl_BEyes3.Style = "text-align: center; font-weight: bold; "
        Me.lbl_BEyes3.Text = "  Chart  "
        Me.lbl_BEyes3.Top = 0.25!
        Me.lbl_BEyes3.Width = 0.6875!
        '
        'lbl_BEyes4
        '
        Me.lbl_BEyes4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_BEyes4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_BEyes4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_BEyes4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_BEyes4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes4.Height = 0.1875!
        Me.lbl_BEyes4.HyperLink = Nothing
        Me.lbl_BEyes4.Left = 3.3125!
        Me.lbl_BEyes4.MultiLine = False
        Me.lbl_BEyes4.Name = "lbl_BEyes4"
        Me.lbl_BEyes4.Style = "text-align: center; font-weight: bold; "
        Me.lbl_BEyes4.Text = "  Lenses  "
        Me.lbl_BEyes4.Top = 0.25!
        Me.lbl_BEyes4.Width = 0.75!
        '
        'lbl_BEyes5
        '
        Me.lbl_BEyes5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_BEyes5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_BEyes5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_BEyes5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_BEyes5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes5.Height = 0.25!
        Me.lbl_BEyes5.HyperLink = Nothing
        Me.lbl_BEyes5.Left = 0!
        Me.lbl_BEyes5.MultiLine = False
        Me.lbl_BEyes5.Name = "lbl_BEyes5"
        Me.lbl_BEyes5.Style = "font-weight: bold; font-size: 12pt; "
        Me.lbl_BEyes5.Text = "Screenings: Vision"
        Me.lbl_BEyes5.Top = 0.0!
        Me.lbl_BEyes5.Width = 1.6875!
        '
        'lbl_BEyes6
        '
        Me.lbl_BEyes6.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_BEyes6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes6.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_BEyes6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes6.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_BEyes6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes6.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_BEyes6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes6.Height = 0.1875!
        Me.lbl_BEyes6.HyperLink = Nothing
        Me.lbl_BEyes6.Left = 2.0625!
        Me.lbl_BEyes6.MultiLine = False
        Me.lbl_BEyes6.Name = "lbl_BEyes6"
        Me.lbl_BEyes6.Style = "text-align: center; font-weight: bold; "
        Me.lbl_BEyes6.Text = "Type"
        Me.lbl_BEyes6.Top = 0.25!
        Me.lbl_BEyes6.Width = 0.4375!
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
        Me.Label5.Left = 5.875!
        Me.Label5.MultiLine = False
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "text-align: center; font-weight: bold; "
        Me.Label5.Text = "Result"
        Me.Label5.Top = 0.25!
        Me.Label5.Width = 0.625!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.02083333!
        Me.GroupFooter1.KeepTogether = True
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'lbl_BEyes
        '
        Me.lbl_BEyes.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_BEyes.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_BEyes.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_BEyes.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_BEyes.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_BEyes.Height = 0.1875!
        Me.lbl_BEyes.HyperLink = Nothing
        Me.lbl_BEyes.Left = 5.25!
        Me.lbl_BEyes.MultiLine = False
        Me.lbl_BEyes.Name = "lbl_BEyes"
        Me.lbl_BEyes.Style = "text-align: center; "
        Me.lbl_BEyes.Text = Nothing
        Me.lbl_BEyes.Top = 0.0625!
        Me.lbl_BEyes.Width = 0.5625!
        '
        'RptVisionDtl
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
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
        CType(Me.lbl_LEye, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_REye, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Chart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Lenses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Pass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BEyes0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BEyes1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BEyes3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BEyes4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BEyes5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BEyes6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BEyes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
