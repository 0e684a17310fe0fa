<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptMedsDtl
    Inherits GrapeCity.ActiveReports.SectionReport

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify using the code editor.
    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Med1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Med2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Med3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Med4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Med5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Med As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Strength As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Dosage As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Time As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Interv As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Lin_Med As GrapeCity.ActiveReports.SectionReportModel.Line


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Me.ARcomponents IsNot Nothing Then
            Me.ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptMedsDtl))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Med1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Med2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Med3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Med4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Med5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Med = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Strength = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Dosage = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Time = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Interv = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Lin_Med = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Med1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Med2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Med3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Med4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Med5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Med, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Strength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Dosage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Interv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.02083333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Med1, Me.lbl_Med2, Me.lbl_Med3, Me.lbl_Med4, Me.lbl_Med5, Me.txt_Med, Me.txt_Strength, Me.txt_Dosage, Me.txt_Time, Me.txt_Interv, Me.Lin_Med})
        Me.Detail.Height = 0.8958333!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'lbl_Med1
        '
        Me.lbl_Med1.Height = 0.1875!
        Me.lbl_Med1.HyperLink = Nothing
        Me.lbl_Med1.Left = 0.0625!
        Me.lbl_Med1.MultiLine = False
        Me.lbl_Med1.Name = "lbl_Med1"
        Me.lbl_Med1.Style = "text-align: right"
        Me.lbl_Med1.Text = "Medication:"
        Me.lbl_Med1.Top = 0.0625!
        Me.lbl_Med1.Width = 0.9375!
        '
        'lbl_Med2
        '
        Me.lbl_Med2.Height = 0.1875!
        Me.lbl_Med2.HyperLink = Nothing
        Me.lbl_Med2.Left = 0.0625!
        Me.lbl_Med2.MultiLine = False
        Me.lbl_Med2.Name = "lbl_Med2"
        Me.lbl_Med2.Style = "text-align: right"
        Me.lbl_Med2.Text = "Strength:"
        Me.lbl_Med2.Top = 0.25!
        Me.lbl_Med2.Width = 0.9375!
        '
        'lbl_Med3
        '
        Me.lbl_Med3.Height = 0.1875!
        Me.lbl_Med3.HyperLink = Nothing
        Me.lbl_Med3.Left = 0.0625!
        Me.lbl_Med3.MultiLine = False
        Me.lbl_Med3.Name = "lbl_Med3"
        Me.lbl_Med3.Style = "text-align: right"
        Me.lbl_Med3.Text = "Dosage:"
        Me.lbl_Med3.Top = 0.4375!
        Me.lbl_Med3.Width = 0.9375!
        '
        'lbl_Med4
        '
        Me.lbl_Med4.Height = 0.1875!
        Me.lbl_Med4.HyperLink = Nothing
        Me.lbl_Med4.Left = 0.0625!
        Me.lbl_Med4.MultiLine = False
        Me.lbl_Med4.Name = "lbl_Med4"
        Me.lbl_Med4.Style = "text-align: right"
        Me.lbl_Med4.Text = "Time Given:"
        Me.lbl_Med4.Top = 0.625!
        Me.lbl_Med4.Width = 0.9375!
        '
        'lbl_Med5
        '
        Me.lbl_Med5.Height = 0.1875!
        Me.lbl_Med5.HyperLink = Nothing
        Me.lbl_Med5.Left = 2.5625!
        Me.lbl_Med5.MultiLine = False
        Me.lbl_Med5.Name = "lbl_Med5"
        Me.lbl_Med5.Style = "font-weight: bold; text-align: center"
        Me.lbl_Med5.Text = "Notes:"
        Me.lbl_Med5.Top = 0.25!
        Me.lbl_Med5.Width = 1.3125!
        '
        'txt_Med
        '
        Me.txt_Med.Height = 0.1875!
        Me.txt_Med.Left = 1.0625!
        Me.txt_Med.Name = "txt_Med"
        Me.txt_Med.Text = Nothing
        Me.txt_Med.Top = 0.0625!
        Me.txt_Med.Width = 3.9375!
        '
        'txt_Strength
        '
        Me.txt_Strength.Height = 0.1875!
        Me.txt_Strength.Left = 1.0625!
        Me.txt_Strength.Name = "txt_Strength"
        Me.txt_Strength.Text = Nothing
        Me.txt_Strength.Top = 0.25!
        Me.txt_Strength.Width = 1.3125!
        '
        'txt_Dosage
        '
        Me.txt_Dosage.Height = 0.1875!
        Me.txt_Dosage.Left = 1.0625!
        Me.txt_Dosage.Name = "txt_Dosage"
        Me.txt_Dosage.Text = Nothing
        Me.txt_Dosage.Top = 0.4375!
        Me.txt_Dosage.Width = 1.3125!
        '
        'txt_Time
        '
        Me.txt_Time.Height = 0.1875!
        Me.txt_Time.Left = 1.0625!
        Me.txt_Time.Name = "txt_Time"
        Me.txt_Time.Text = Nothing
        Me.txt_Time.Top = 0.625!
        Me.txt_Time.Width = 1.3125!
        '
        'txt_Interv
        '
        Me.txt_Interv.Height = 0.375!
        Me.txt_Interv.Left = 2.5625!
        Me.txt_Interv.Name = "txt_Interv"
        Me.txt_Interv.Top = 0.4375!
        Me.txt_Interv.Width = 3.75!
        '
        'Lin_Med
        '
        Me.Lin_Med.Height = 0!
        Me.Lin_Med.Left = 0.0625!
        Me.Lin_Med.LineWeight = 1.0!
        Me.Lin_Med.Name = "Lin_Med"
        Me.Lin_Med.Top = 0.875!
        Me.Lin_Med.Width = 6.375!
        Me.Lin_Med.X1 = 0.0625!
        Me.Lin_Med.X2 = 6.4375!
        Me.Lin_Med.Y1 = 0.875!
        Me.Lin_Med.Y2 = 0.875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.02083333!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptMedsDtl
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 6.375!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Med1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Med2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Med3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Med4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Med5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Med, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Strength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Dosage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Interv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
