<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptCntsList
    Inherits NABaseRpt

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptCntsList))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_School_No = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ListItem = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NumFound = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Rank = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_School_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ListItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NumFound, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Rank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr5, Me.lin_Header2})
        Me.PageHeader.Height = 1.03125!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: right; "
        Me.lbl_Hdr1.Text = "School"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 0.5!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Height = 0.1875!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 1.9375!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = ""
        Me.lbl_Hdr2.Text = "  List Item"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 3.125!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Height = 0.1875!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 0.625!
        Me.lbl_Hdr3.MultiLine = False
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "text-align: right; "
        Me.lbl_Hdr3.Text = " # Found"
        Me.lbl_Hdr3.Top = 0.8125!
        Me.lbl_Hdr3.Width = 0.625!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Height = 0.1875!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 1.3125!
        Me.lbl_Hdr5.MultiLine = False
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: right; "
        Me.lbl_Hdr5.Text = "Rank"
        Me.lbl_Hdr5.Top = 0.8125!
        Me.lbl_Hdr5.Width = 0.4375!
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
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_School_No, Me.txt_ListItem, Me.txt_NumFound, Me.txt_Rank})
        Me.Detail.Height = 0.2812501!
        Me.Detail.Name = "Detail"
        '
        'txt_School_No
        '
        Me.txt_School_No.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_School_No.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_School_No.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_School_No.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_School_No.Border.RightColor = System.Drawing.Color.Black
        Me.txt_School_No.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_School_No.Border.TopColor = System.Drawing.Color.Black
        Me.txt_School_No.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_School_No.CanGrow = False
        Me.txt_School_No.Height = 0.1875!
        Me.txt_School_No.Left = 0.0625!
        Me.txt_School_No.MultiLine = False
        Me.txt_School_No.Name = "txt_School_No"
        Me.txt_School_No.Style = "text-align: right; "
        Me.txt_School_No.Text = Nothing
        Me.txt_School_No.Top = 0.0625!
        Me.txt_School_No.Width = 0.5!
        '
        'txt_ListItem
        '
        Me.txt_ListItem.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_ListItem.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ListItem.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_ListItem.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ListItem.Border.RightColor = System.Drawing.Color.Black
        Me.txt_ListItem.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ListItem.Border.TopColor = System.Drawing.Color.Black
        Me.txt_ListItem.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ListItem.CanGrow = False
        Me.txt_ListItem.Height = 0.1875!
        Me.txt_ListItem.Left = 1.9375!
        Me.txt_ListItem.MultiLine = False
        Me.txt_ListItem.Name = "txt_ListItem"
        Me.txt_ListItem.Style = "text-align: left; "
        Me.txt_ListItem.Text = Nothing
        Me.txt_ListItem.Top = 0.0625!
        Me.txt_ListItem.Width = 4.6875!
        '
        'txt_NumFound
        '
        Me.txt_NumFound.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_NumFound.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumFound.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_NumFound.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumFound.Border.RightColor = System.Drawing.Color.Black
        Me.txt_NumFound.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumFound.Border.TopColor = System.Drawing.Color.Black
        Me.txt_NumFound.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NumFound.CanGrow = False
        Me.txt_NumFound.Height = 0.1875!
        Me.txt_NumFound.Left = 0.625!
        Me.txt_NumFound.MultiLine = False
        Me.txt_NumFound.Name = "txt_NumFound"
        Me.txt_NumFound.Style = "text-align: right; "
        Me.txt_NumFound.Text = Nothing
        Me.txt_NumFound.Top = 0.0625!
        Me.txt_NumFound.Width = 0.625!
        '
        'txt_Rank
        '
        Me.txt_Rank.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Rank.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Rank.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Rank.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Rank.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Rank.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Rank.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Rank.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Rank.CanGrow = False
        Me.txt_Rank.Height = 0.1875!
        Me.txt_Rank.Left = 1.3125!
        Me.txt_Rank.MultiLine = False
        Me.txt_Rank.Name = "txt_Rank"
        Me.txt_Rank.Style = "text-align: right; "
        Me.txt_Rank.Text = Nothing
        Me.txt_Rank.Top = 0.0625!
        Me.txt_Rank.Width = 0.4375!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptCntsList
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_School_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ListItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NumFound, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Rank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_School_No As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_ListItem As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NumFound As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Rank As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
