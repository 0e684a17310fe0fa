<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptIncompCnts
    Inherits NABaseRpt

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptIncompCnts))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_School_No = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Issue = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NumFound = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TotStuds = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Percent = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_Hdr2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_Hdr3,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_Hdr5,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_Hdr6,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_School_No,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_Issue,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_NumFound,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_TotStuds,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_Percent,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lin_Header2})
        Me.PageHeader.Height = 1.010417!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.MultiLine = false
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: right"
        Me.lbl_Hdr1.Text = "School"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 0.5!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.1875!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 0.625!
        Me.lbl_Hdr2.MultiLine = false
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = ""
        Me.lbl_Hdr2.Text = "  Issue"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 3.1875!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Height = 0.1875!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 3.875!
        Me.lbl_Hdr3.MultiLine = false
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "text-align: right"
        Me.lbl_Hdr3.Text = " # Found"
        Me.lbl_Hdr3.Top = 0.8125!
        Me.lbl_Hdr3.Width = 0.625!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.1875!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 4.5625!
        Me.lbl_Hdr5.MultiLine = false
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: right"
        Me.lbl_Hdr5.Text = "Total # Students"
        Me.lbl_Hdr5.Top = 0.8125!
        Me.lbl_Hdr5.Width = 1.1875!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.1875!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 5.8125!
        Me.lbl_Hdr6.MultiLine = false
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: right"
        Me.lbl_Hdr6.Text = "Percent"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.75!
        '
        'lin_Header2
        '
        Me.lin_Header2.Height = 0.0!
        Me.lin_Header2.Left = 0.0!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.0!
        Me.lin_Header2.Width = 6.625!
        Me.lin_Header2.X1 = 0.0!
        Me.lin_Header2.X2 = 6.625!
        Me.lin_Header2.Y1 = 1.0!
        Me.lin_Header2.Y2 = 1.0!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_School_No, Me.txt_Issue, Me.txt_NumFound, Me.txt_TotStuds, Me.txt_Percent})
        Me.Detail.Height = 0.2604166!
        Me.Detail.KeepTogether = true
        Me.Detail.Name = "Detail"
        '
        'txt_School_No
        '
        Me.txt_School_No.CanGrow = false
        Me.txt_School_No.Height = 0.1875!
        Me.txt_School_No.Left = 0.0625!
        Me.txt_School_No.MultiLine = false
        Me.txt_School_No.Name = "txt_School_No"
        Me.txt_School_No.Style = "text-align: right"
        Me.txt_School_No.Top = 0.0625!
        Me.txt_School_No.Width = 0.5!
        '
        'txt_Issue
        '
        Me.txt_Issue.CanGrow = false
        Me.txt_Issue.Height = 0.1875!
        Me.txt_Issue.Left = 0.625!
        Me.txt_Issue.MultiLine = false
        Me.txt_Issue.Name = "txt_Issue"
        Me.txt_Issue.Style = "text-align: left"
        Me.txt_Issue.Text = Nothing
        Me.txt_Issue.Top = 0.0625!
        Me.txt_Issue.Width = 3.1875!
        '
        'txt_NumFound
        '
        Me.txt_NumFound.CanGrow = false
        Me.txt_NumFound.Height = 0.1875!
        Me.txt_NumFound.Left = 3.875!
        Me.txt_NumFound.MultiLine = false
        Me.txt_NumFound.Name = "txt_NumFound"
        Me.txt_NumFound.Style = "text-align: right"
        Me.txt_NumFound.Text = Nothing
        Me.txt_NumFound.Top = 0.0625!
        Me.txt_NumFound.Width = 0.625!
        '
        'txt_TotStuds
        '
        Me.txt_TotStuds.CanGrow = false
        Me.txt_TotStuds.Height = 0.1875!
        Me.txt_TotStuds.Left = 4.5625!
        Me.txt_TotStuds.MultiLine = false
        Me.txt_TotStuds.Name = "txt_TotStuds"
        Me.txt_TotStuds.Style = "text-align: right"
        Me.txt_TotStuds.Text = Nothing
        Me.txt_TotStuds.Top = 0.0625!
        Me.txt_TotStuds.Width = 1.1875!
        '
        'txt_Percent
        '
        Me.txt_Percent.CanGrow = false
        Me.txt_Percent.Height = 0.1875!
        Me.txt_Percent.Left = 5.8125!
        Me.txt_Percent.MultiLine = false
        Me.txt_Percent.Name = "txt_Percent"
        Me.txt_Percent.Style = "text-align: right"
        Me.txt_Percent.Text = Nothing
        Me.txt_Percent.Top = 0.0625!
        Me.txt_Percent.Width = 0.75!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptIncompCnts
        '
        Me.MasterReport = false
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma"& _ 
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali"& _ 
            "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_Hdr2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_Hdr3,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_Hdr5,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_Hdr6,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_School_No,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_Issue,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_NumFound,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_TotStuds,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_Percent,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit

End Sub
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_School_No As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Issue As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NumFound As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TotStuds As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Percent As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
