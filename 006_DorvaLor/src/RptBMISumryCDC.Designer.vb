<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptBMISumryCDC
    Inherits NABaseRpt
    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not ARcomponents Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptBMISumryCDC))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_00_05_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_05_85_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_85_95_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_95_100_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.txt_NotScreened_Num = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Total = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NotScreened_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_95_100_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_85_95_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_05_85_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_00_05_Pct = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_00_05_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_05_85_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_85_95_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_95_100_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotScreened_Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Total, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotScreened_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_95_100_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_85_95_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_05_85_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_00_05_Pct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lbl_Hdr11, Me.Label1, Me.Line1})
        Me.PageHeader.Height = 1.46875!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.375!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.187!
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center; vertical-align: bottom"
        Me.lbl_Hdr1.Text = "Grade/ Gender"
        Me.lbl_Hdr1.Top = 1.04!
        Me.lbl_Hdr1.Width = 0.5625!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.3525001!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 0.8125!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "background-color: MistyRose; text-align: right; vertical-align: bottom"
        Me.lbl_Hdr2.Text = "Underweight (0 - 5%)"
        Me.lbl_Hdr2.Top = 1.0625!
        Me.lbl_Hdr2.Width = 0.9375!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Height = 0.3525001!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 1.875!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "background-color: Honeydew; text-align: right; vertical-align: bottom"
        Me.lbl_Hdr4.Text = "Normal           (5+ - 85%)"
        Me.lbl_Hdr4.Top = 1.0625!
        Me.lbl_Hdr4.Width = 0.9375!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.3745!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 2.9375!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "background-color: Moccasin; text-align: right; vertical-align: bottom"
        Me.lbl_Hdr5.Text = "Overweight (85+ - 95%)"
        Me.lbl_Hdr5.Top = 1.0625!
        Me.lbl_Hdr5.Width = 0.875!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.3745!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.0!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "background-color: MistyRose; text-align: right; vertical-align: bottom"
        Me.lbl_Hdr6.Text = "Obese                (95%+)"
        Me.lbl_Hdr6.Top = 1.0625!
        Me.lbl_Hdr6.Width = 0.875!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.1875!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 6.312!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr7.Text = "Total #"
        Me.lbl_Hdr7.Top = 1.228!
        Me.lbl_Hdr7.Width = 0.625!
        '
        'lbl_Hdr11
        '
        Me.lbl_Hdr11.Height = 0.1875!
        Me.lbl_Hdr11.HyperLink = Nothing
        Me.lbl_Hdr11.Left = 5.187!
        Me.lbl_Hdr11.Name = "lbl_Hdr11"
        Me.lbl_Hdr11.Style = "text-align: right; vertical-align: bottom"
        Me.lbl_Hdr11.Text = "Not Scrn'd"
        Me.lbl_Hdr11.Top = 1.25!
        Me.lbl_Hdr11.Width = 0.875!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: center; vertical-align: bottom"
        Me.Label1.Text = "The two numbers in each column represent the number of students and the percentil" &
    "e of the total on that row."
        Me.Label1.Top = 0.8750001!
        Me.Label1.Width = 6.937!
        '
        'Line1
        '
        Me.Line1.Height = 0.02149999!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.4155!
        Me.Line1.Width = 6.937!
        Me.Line1.X1 = 0.0!
        Me.Line1.X2 = 6.937!
        Me.Line1.Y1 = 1.437!
        Me.Line1.Y2 = 1.4155!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_00_05_Num, Me.txt_05_85_Num, Me.txt_85_95_Num, Me.txt_95_100_Num, Me.Line2, Me.txt_NotScreened_Num, Me.txt_Total, Me.txt_NotScreened_Pct, Me.txt_95_100_Pct, Me.txt_85_95_Pct, Me.txt_05_85_Pct, Me.txt_00_05_Pct})
        Me.Detail.Height = 0.3125!
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 0.0!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: right"
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.75!
        '
        'txt_00_05_Num
        '
        Me.txt_00_05_Num.CanGrow = False
        Me.txt_00_05_Num.Height = 0.188!
        Me.txt_00_05_Num.Left = 0.8125!
        Me.txt_00_05_Num.MultiLine = False
        Me.txt_00_05_Num.Name = "txt_00_05_Num"
        Me.txt_00_05_Num.Style = "background-color: MistyRose; text-align: right"
        Me.txt_00_05_Num.Text = Nothing
        Me.txt_00_05_Num.Top = 0.0625!
        Me.txt_00_05_Num.Width = 0.425!
        '
        'txt_05_85_Num
        '
        Me.txt_05_85_Num.CanGrow = False
        Me.txt_05_85_Num.Height = 0.188!
        Me.txt_05_85_Num.Left = 1.875!
        Me.txt_05_85_Num.MultiLine = False
        Me.txt_05_85_Num.Name = "txt_05_85_Num"
        Me.txt_05_85_Num.Style = "background-color: Honeydew; text-align: right"
        Me.txt_05_85_Num.Text = Nothing
        Me.txt_05_85_Num.Top = 0.062!
        Me.txt_05_85_Num.Width = 0.425!
        '
        'txt_85_95_Num
        '
        Me.txt_85_95_Num.CanGrow = False
        Me.txt_85_95_Num.Height = 0.188!
        Me.txt_85_95_Num.Left = 2.875!
        Me.txt_85_95_Num.MultiLine = False
        Me.txt_85_95_Num.Name = "txt_85_95_Num"
        Me.txt_85_95_Num.Style = "background-color: Moccasin; text-align: right"
        Me.txt_85_95_Num.Text = Nothing
        Me.txt_85_95_Num.Top = 0.062!
        Me.txt_85_95_Num.Width = 0.425!
        '
        'txt_95_100_Num
        '
        Me.txt_95_100_Num.CanGrow = False
        Me.txt_95_100_Num.Height = 0.188!
        Me.txt_95_100_Num.Left = 3.937!
        Me.txt_95_100_Num.MultiLine = False
        Me.txt_95_100_Num.Name = "txt_95_100_Num"
        Me.txt_95_100_Num.Style = "background-color: MistyRose; text-align: right"
        Me.txt_95_100_Num.Text = Nothing
        Me.txt_95_100_Num.Top = 0.062!
        Me.txt_95_100_Num.Width = 0.425!
        '
        'Line2
        '
        Me.Line2.Height = 0.3125!
        Me.Line2.Left = 5.0!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.0!
        Me.Line2.Width = 0.002500057!
        Me.Line2.X1 = 5.0!
        Me.Line2.X2 = 5.0025!
        Me.Line2.Y1 = 0.0!
        Me.Line2.Y2 = 0.3125!
        '
        'txt_NotScreened_Num
        '
        Me.txt_NotScreened_Num.CanGrow = False
        Me.txt_NotScreened_Num.Height = 0.188!
        Me.txt_NotScreened_Num.Left = 5.002!
        Me.txt_NotScreened_Num.MultiLine = False
        Me.txt_NotScreened_Num.Name = "txt_NotScreened_Num"
        Me.txt_NotScreened_Num.Style = "text-align: right"
        Me.txt_NotScreened_Num.Text = Nothing
        Me.txt_NotScreened_Num.Top = 0.062!
        Me.txt_NotScreened_Num.Width = 0.5474997!
        '
        'txt_Total
        '
        Me.txt_Total.CanGrow = False
        Me.txt_Total.Height = 0.1875!
        Me.txt_Total.Left = 6.312!
        Me.txt_Total.MultiLine = False
        Me.txt_Total.Name = "txt_Total"
        Me.txt_Total.Style = "text-align: right"
        Me.txt_Total.Text = Nothing
        Me.txt_Total.Top = 0.062!
        Me.txt_Total.Width = 0.625!
        '
        'txt_NotScreened_Pct
        '
        Me.txt_NotScreened_Pct.CanGrow = False
        Me.txt_NotScreened_Pct.Height = 0.1875!
        Me.txt_NotScreened_Pct.Left = 5.562!
        Me.txt_NotScreened_Pct.MultiLine = False
        Me.txt_NotScreened_Pct.Name = "txt_NotScreened_Pct"
        Me.txt_NotScreened_Pct.Style = "text-align: right"
        Me.txt_NotScreened_Pct.Text = Nothing
        Me.txt_NotScreened_Pct.Top = 0.062!
        Me.txt_NotScreened_Pct.Width = 0.5!
        '
        'txt_95_100_Pct
        '
        Me.txt_95_100_Pct.CanGrow = False
        Me.txt_95_100_Pct.Height = 0.1875!
        Me.txt_95_100_Pct.Left = 4.3745!
        Me.txt_95_100_Pct.MultiLine = False
        Me.txt_95_100_Pct.Name = "txt_95_100_Pct"
        Me.txt_95_100_Pct.Style = "background-color: MistyRose; text-align: right"
        Me.txt_95_100_Pct.Text = Nothing
        Me.txt_95_100_Pct.Top = 0.062!
        Me.txt_95_100_Pct.Width = 0.5!
        '
        'txt_85_95_Pct
        '
        Me.txt_85_95_Pct.CanGrow = False
        Me.txt_85_95_Pct.Height = 0.1875!
        Me.txt_85_95_Pct.Left = 3.3125!
        Me.txt_85_95_Pct.MultiLine = False
        Me.txt_85_95_Pct.Name = "txt_85_95_Pct"
        Me.txt_85_95_Pct.Style = "background-color: Moccasin; text-align: right"
        Me.txt_85_95_Pct.Text = Nothing
        Me.txt_85_95_Pct.Top = 0.062!
        Me.txt_85_95_Pct.Width = 0.5!
        '
        'txt_05_85_Pct
        '
        Me.txt_05_85_Pct.CanGrow = False
        Me.txt_05_85_Pct.Height = 0.1875!
        Me.txt_05_85_Pct.Left = 2.3125!
        Me.txt_05_85_Pct.MultiLine = False
        Me.txt_05_85_Pct.Name = "txt_05_85_Pct"
        Me.txt_05_85_Pct.Style = "background-color: Honeydew; text-align: right"
        Me.txt_05_85_Pct.Text = Nothing
        Me.txt_05_85_Pct.Top = 0.0625!
        Me.txt_05_85_Pct.Width = 0.5!
        '
        'txt_00_05_Pct
        '
        Me.txt_00_05_Pct.CanGrow = False
        Me.txt_00_05_Pct.Height = 0.1875!
        Me.txt_00_05_Pct.Left = 1.25!
        Me.txt_00_05_Pct.MultiLine = False
        Me.txt_00_05_Pct.Name = "txt_00_05_Pct"
        Me.txt_00_05_Pct.Style = "background-color: MistyRose; text-align: right"
        Me.txt_00_05_Pct.Text = Nothing
        Me.txt_00_05_Pct.Top = 0.0625!
        Me.txt_00_05_Pct.Width = 0.5!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptBMISumryCDC
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.46875!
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
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_00_05_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_05_85_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_85_95_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_95_100_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotScreened_Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Total, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotScreened_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_95_100_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_85_95_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_05_85_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_00_05_Pct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_00_05_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_05_85_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_85_95_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_95_100_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_NotScreened_Num As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Total As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NotScreened_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_95_100_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_85_95_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_05_85_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_00_05_Pct As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
End Class
