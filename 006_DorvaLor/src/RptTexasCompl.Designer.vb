Imports System.ComponentModel
Imports System.Drawing
Imports System.Collections.Generic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptTexasCompl 
    Inherits NABaseRpt

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (ARcomponents Is Nothing) Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptTexasCompl))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lin_Sig2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.SubRptTXImm1 = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_GrpTots_Line1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_GrpTots_Line1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_GrpTots_Line2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_GrpTots_Line2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_GrpTots_Letter1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_GrpTots_Letter2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_GrpTots_Letter3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_GrpTots_Letter4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_GrpTots_Letter5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_GrpTots_Letter6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_GrpTots_Line3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_GrpTots_Line4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_GrpTots_Line5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_GrpTots_Line6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade_1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade_2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade_3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade_4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade_5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade_6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_GrpTots_Letter7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_GrpTots_Line7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade_7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_GrpTots_Letter5a = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_GrpTots_Line5a = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade_5a = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GroupHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_GrpTots_G = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_GrpTots_H = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_GrpTots_G = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_GrpTots_H = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_GrpTots_LetterG = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_GrpTots_LetterH = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.GroupFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.lbl_GrpTots_Line1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_Line1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Line2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_Line2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Letter1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Letter2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Letter3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Letter4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Letter5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Letter6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_Line3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_Line4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_Line5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_Line6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Letter7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_Line7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_Letter5a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_Line5a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade_5a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_G, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_G, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GrpTots_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_LetterG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_GrpTots_LetterH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7708333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lin_Sig2, Me.SubRptTXImm1, Me.lbl_GrpTots_Line1, Me.txt_GrpTots_Line1, Me.lbl_GrpTots_Line2, Me.txt_GrpTots_Line2, Me.lbl_GrpTots_Letter1, Me.lbl_GrpTots_Letter2, Me.lbl_GrpTots_Letter3, Me.lbl_GrpTots_Letter4, Me.lbl_GrpTots_Letter5, Me.lbl_GrpTots_Letter6, Me.txt_GrpTots_Line3, Me.txt_GrpTots_Line4, Me.txt_GrpTots_Line5, Me.txt_GrpTots_Line6, Me.txt_Grade_1, Me.txt_Grade_2, Me.txt_Grade_3, Me.txt_Grade_4, Me.txt_Grade_5, Me.txt_Grade_6, Me.lbl_GrpTots_Letter7, Me.txt_GrpTots_Line7, Me.txt_Grade_7, Me.lbl_GrpTots_Letter5a, Me.txt_GrpTots_Line5a, Me.txt_Grade_5a})
        Me.Detail.Height = 2.288193!
        Me.Detail.Name = "Detail"
        '
        'lin_Sig2
        '
        Me.lin_Sig2.Height = 0!
        Me.lin_Sig2.Left = 0.0625!
        Me.lin_Sig2.LineWeight = 1.0!
        Me.lin_Sig2.Name = "lin_Sig2"
        Me.lin_Sig2.Top = 3.6875!
        Me.lin_Sig2.Visible = False
        Me.lin_Sig2.Width = 6.375!
        Me.lin_Sig2.X1 = 0.0625!
        Me.lin_Sig2.X2 = 6.4375!
        Me.lin_Sig2.Y1 = 3.6875!
        Me.lin_Sig2.Y2 = 3.6875!
        '
        'SubRptTXImm1
        '
        Me.SubRptTXImm1.CloseBorder = False
        Me.SubRptTXImm1.Height = 0.1875!
        Me.SubRptTXImm1.Left = 0.062!
        Me.SubRptTXImm1.Name = "SubRptTXImm1"
        Me.SubRptTXImm1.Report = Nothing
        Me.SubRptTXImm1.Top = 2.051!
        Me.SubRptTXImm1.Width = 7.437!
        '
        'lbl_GrpTots_Line1
        '
        Me.lbl_GrpTots_Line1.DataField = ""
        Me.lbl_GrpTots_Line1.Height = 0.1875!
        Me.lbl_GrpTots_Line1.HyperLink = Nothing
        Me.lbl_GrpTots_Line1.Left = 0.375!
        Me.lbl_GrpTots_Line1.Name = "lbl_GrpTots_Line1"
        Me.lbl_GrpTots_Line1.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Line1.Text = "What is the total number of schools in your district with"
        Me.lbl_GrpTots_Line1.Top = 0.062!
        Me.lbl_GrpTots_Line1.Width = 3.437001!
        '
        'txt_GrpTots_Line1
        '
        Me.txt_GrpTots_Line1.CanGrow = False
        Me.txt_GrpTots_Line1.DataField = ""
        Me.txt_GrpTots_Line1.DistinctField = ""
        Me.txt_GrpTots_Line1.Height = 0.1875!
        Me.txt_GrpTots_Line1.Left = 6.312!
        Me.txt_GrpTots_Line1.Name = "txt_GrpTots_Line1"
        Me.txt_GrpTots_Line1.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_Line1.SummaryGroup = ""
        Me.txt_GrpTots_Line1.Text = "  1,234"
        Me.txt_GrpTots_Line1.Top = 0.062!
        Me.txt_GrpTots_Line1.Width = 0.6875!
        '
        'lbl_GrpTots_Line2
        '
        Me.lbl_GrpTots_Line2.DataField = ""
        Me.lbl_GrpTots_Line2.Height = 0.1875!
        Me.lbl_GrpTots_Line2.HyperLink = Nothing
        Me.lbl_GrpTots_Line2.Left = 0.375!
        Me.lbl_GrpTots_Line2.Name = "lbl_GrpTots_Line2"
        Me.lbl_GrpTots_Line2.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Line2.Text = "Total enrollment for"
        Me.lbl_GrpTots_Line2.Top = 0.312!
        Me.lbl_GrpTots_Line2.Width = 1.25!
        '
        'txt_GrpTots_Line2
        '
        Me.txt_GrpTots_Line2.CanGrow = False
        Me.txt_GrpTots_Line2.DataField = ""
        Me.txt_GrpTots_Line2.DistinctField = ""
        Me.txt_GrpTots_Line2.Height = 0.1875!
        Me.txt_GrpTots_Line2.Left = 6.312!
        Me.txt_GrpTots_Line2.Name = "txt_GrpTots_Line2"
        Me.txt_GrpTots_Line2.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_Line2.SummaryGroup = ""
        Me.txt_GrpTots_Line2.Text = "  1,234"
        Me.txt_GrpTots_Line2.Top = 0.312!
        Me.txt_GrpTots_Line2.Width = 0.6875!
        '
        'lbl_GrpTots_Letter1
        '
        Me.lbl_GrpTots_Letter1.DataField = ""
        Me.lbl_GrpTots_Letter1.Height = 0.239!
        Me.lbl_GrpTots_Letter1.HyperLink = Nothing
        Me.lbl_GrpTots_Letter1.Left = 0.06200004!
        Me.lbl_GrpTots_Letter1.Name = "lbl_GrpTots_Letter1"
        Me.lbl_GrpTots_Letter1.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Letter1.Text = "(1)"
        Me.lbl_GrpTots_Letter1.Top = 0.06200004!
        Me.lbl_GrpTots_Letter1.Width = 0.313!
        '
        'lbl_GrpTots_Letter2
        '
        Me.lbl_GrpTots_Letter2.DataField = ""
        Me.lbl_GrpTots_Letter2.Height = 0.239!
        Me.lbl_GrpTots_Letter2.HyperLink = Nothing
        Me.lbl_GrpTots_Letter2.Left = 0.06200004!
        Me.lbl_GrpTots_Letter2.Name = "lbl_GrpTots_Letter2"
        Me.lbl_GrpTots_Letter2.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Letter2.Text = "(2)"
        Me.lbl_GrpTots_Letter2.Top = 0.312!
        Me.lbl_GrpTots_Letter2.Width = 0.313!
        '
        'lbl_GrpTots_Letter3
        '
        Me.lbl_GrpTots_Letter3.DataField = ""
        Me.lbl_GrpTots_Letter3.Height = 0.239!
        Me.lbl_GrpTots_Letter3.HyperLink = Nothing
        Me.lbl_GrpTots_Letter3.Left = 0.062!
        Me.lbl_GrpTots_Letter3.Name = "lbl_GrpTots_Letter3"
        Me.lbl_GrpTots_Letter3.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Letter3.Text = "(3)"
        Me.lbl_GrpTots_Letter3.Top = 0.562!
        Me.lbl_GrpTots_Letter3.Width = 0.313!
        '
        'lbl_GrpTots_Letter4
        '
        Me.lbl_GrpTots_Letter4.DataField = ""
        Me.lbl_GrpTots_Letter4.Height = 0.239!
        Me.lbl_GrpTots_Letter4.HyperLink = Nothing
        Me.lbl_GrpTots_Letter4.Left = 0.063!
        Me.lbl_GrpTots_Letter4.Name = "lbl_GrpTots_Letter4"
        Me.lbl_GrpTots_Letter4.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Letter4.Text = "(4)"
        Me.lbl_GrpTots_Letter4.Top = 0.8230001!
        Me.lbl_GrpTots_Letter4.Width = 0.313!
        '
        'lbl_GrpTots_Letter5
        '
        Me.lbl_GrpTots_Letter5.DataField = ""
        Me.lbl_GrpTots_Letter5.Height = 0.239!
        Me.lbl_GrpTots_Letter5.HyperLink = Nothing
        Me.lbl_GrpTots_Letter5.Left = 0.06200003!
        Me.lbl_GrpTots_Letter5.Name = "lbl_GrpTots_Letter5"
        Me.lbl_GrpTots_Letter5.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Letter5.Text = "(5)"
        Me.lbl_GrpTots_Letter5.Top = 1.062!
        Me.lbl_GrpTots_Letter5.Width = 0.313!
        '
        'lbl_GrpTots_Letter6
        '
        Me.lbl_GrpTots_Letter6.DataField = ""
        Me.lbl_GrpTots_Letter6.Height = 0.239!
        Me.lbl_GrpTots_Letter6.HyperLink = Nothing
        Me.lbl_GrpTots_Letter6.Left = 0.062!
        Me.lbl_GrpTots_Letter6.Name = "lbl_GrpTots_Letter6"
        Me.lbl_GrpTots_Letter6.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Letter6.Text = "(6)"
        Me.lbl_GrpTots_Letter6.Top = 1.573!
        Me.lbl_GrpTots_Letter6.Width = 0.313!
        '
        'txt_GrpTots_Line3
        '
        Me.txt_GrpTots_Line3.CanGrow = False
        Me.txt_GrpTots_Line3.DataField = ""
        Me.txt_GrpTots_Line3.DistinctField = ""
        Me.txt_GrpTots_Line3.Height = 0.1875!
        Me.txt_GrpTots_Line3.Left = 6.312!
        Me.txt_GrpTots_Line3.Name = "txt_GrpTots_Line3"
        Me.txt_GrpTots_Line3.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_Line3.SummaryGroup = ""
        Me.txt_GrpTots_Line3.Text = "  1,234"
        Me.txt_GrpTots_Line3.Top = 0.551!
        Me.txt_GrpTots_Line3.Width = 0.6875!
        '
        'txt_GrpTots_Line4
        '
        Me.txt_GrpTots_Line4.CanGrow = False
        Me.txt_GrpTots_Line4.DataField = ""
        Me.txt_GrpTots_Line4.DistinctField = ""
        Me.txt_GrpTots_Line4.Height = 0.1875!
        Me.txt_GrpTots_Line4.Left = 6.312!
        Me.txt_GrpTots_Line4.Name = "txt_GrpTots_Line4"
        Me.txt_GrpTots_Line4.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_Line4.SummaryGroup = ""
        Me.txt_GrpTots_Line4.Text = "  1,234"
        Me.txt_GrpTots_Line4.Top = 0.812!
        Me.txt_GrpTots_Line4.Width = 0.6875!
        '
        'txt_GrpTots_Line5
        '
        Me.txt_GrpTots_Line5.CanGrow = False
        Me.txt_GrpTots_Line5.DataField = ""
        Me.txt_GrpTots_Line5.DistinctField = ""
        Me.txt_GrpTots_Line5.Height = 0.1875!
        Me.txt_GrpTots_Line5.Left = 6.312!
        Me.txt_GrpTots_Line5.Name = "txt_GrpTots_Line5"
        Me.txt_GrpTots_Line5.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_Line5.SummaryGroup = ""
        Me.txt_GrpTots_Line5.Text = "  1,234"
        Me.txt_GrpTots_Line5.Top = 1.062!
        Me.txt_GrpTots_Line5.Width = 0.6875!
        '
        'txt_GrpTots_Line6
        '
        Me.txt_GrpTots_Line6.CanGrow = False
        Me.txt_GrpTots_Line6.DataField = ""
        Me.txt_GrpTots_Line6.DistinctField = ""
        Me.txt_GrpTots_Line6.Height = 0.1875!
        Me.txt_GrpTots_Line6.Left = 6.312!
        Me.txt_GrpTots_Line6.Name = "txt_GrpTots_Line6"
        Me.txt_GrpTots_Line6.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_Line6.SummaryGroup = ""
        Me.txt_GrpTots_Line6.Text = "  1,234"
        Me.txt_GrpTots_Line6.Top = 1.573!
        Me.txt_GrpTots_Line6.Width = 0.6875!
        '
        'txt_Grade_1
        '
        Me.txt_Grade_1.CanGrow = False
        Me.txt_Grade_1.DataField = ""
        Me.txt_Grade_1.DistinctField = ""
        Me.txt_Grade_1.Height = 0.1875!
        Me.txt_Grade_1.Left = 3.812!
        Me.txt_Grade_1.MultiLine = False
        Me.txt_Grade_1.Name = "txt_Grade_1"
        Me.txt_Grade_1.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decorat" &
    "ion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-wr" &
    "ap-mode: nowrap"
        Me.txt_Grade_1.SummaryGroup = ""
        Me.txt_Grade_1.Text = "grade"
        Me.txt_Grade_1.Top = 0.062!
        Me.txt_Grade_1.Width = 1.25!
        '
        'txt_Grade_2
        '
        Me.txt_Grade_2.CanGrow = False
        Me.txt_Grade_2.DataField = ""
        Me.txt_Grade_2.DistinctField = ""
        Me.txt_Grade_2.Height = 0.1875!
        Me.txt_Grade_2.Left = 1.625!
        Me.txt_Grade_2.MultiLine = False
        Me.txt_Grade_2.Name = "txt_Grade_2"
        Me.txt_Grade_2.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decorat" &
    "ion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-wr" &
    "ap-mode: nowrap"
        Me.txt_Grade_2.SummaryGroup = ""
        Me.txt_Grade_2.Text = "grade"
        Me.txt_Grade_2.Top = 0.312!
        Me.txt_Grade_2.Width = 1.375!
        '
        'txt_Grade_3
        '
        Me.txt_Grade_3.CanGrow = False
        Me.txt_Grade_3.DataField = ""
        Me.txt_Grade_3.DistinctField = ""
        Me.txt_Grade_3.Height = 0.1875!
        Me.txt_Grade_3.Left = 0.375!
        Me.txt_Grade_3.MultiLine = False
        Me.txt_Grade_3.Name = "txt_Grade_3"
        Me.txt_Grade_3.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decorat" &
    "ion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-wr" &
    "ap-mode: nowrap"
        Me.txt_Grade_3.SummaryGroup = ""
        Me.txt_Grade_3.Text = "grade"
        Me.txt_Grade_3.Top = 0.562!
        Me.txt_Grade_3.Width = 5.812!
        '
        'txt_Grade_4
        '
        Me.txt_Grade_4.CanGrow = False
        Me.txt_Grade_4.DataField = ""
        Me.txt_Grade_4.DistinctField = ""
        Me.txt_Grade_4.Height = 0.1875!
        Me.txt_Grade_4.Left = 0.376!
        Me.txt_Grade_4.MultiLine = False
        Me.txt_Grade_4.Name = "txt_Grade_4"
        Me.txt_Grade_4.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decorat" &
    "ion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-wr" &
    "ap-mode: nowrap"
        Me.txt_Grade_4.SummaryGroup = ""
        Me.txt_Grade_4.Text = "grade"
        Me.txt_Grade_4.Top = 0.812!
        Me.txt_Grade_4.Width = 5.812!
        '
        'txt_Grade_5
        '
        Me.txt_Grade_5.CanGrow = False
        Me.txt_Grade_5.DataField = ""
        Me.txt_Grade_5.DistinctField = ""
        Me.txt_Grade_5.Height = 0.1875!
        Me.txt_Grade_5.Left = 0.375!
        Me.txt_Grade_5.MultiLine = False
        Me.txt_Grade_5.Name = "txt_Grade_5"
        Me.txt_Grade_5.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decorat" &
    "ion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-wr" &
    "ap-mode: nowrap"
        Me.txt_Grade_5.SummaryGroup = ""
        Me.txt_Grade_5.Text = "grade"
        Me.txt_Grade_5.Top = 1.062!
        Me.txt_Grade_5.Width = 5.812!
        '
        'txt_Grade_6
        '
        Me.txt_Grade_6.CanGrow = False
        Me.txt_Grade_6.DataField = ""
        Me.txt_Grade_6.DistinctField = ""
        Me.txt_Grade_6.Height = 0.1875!
        Me.txt_Grade_6.Left = 0.375!
        Me.txt_Grade_6.MultiLine = False
        Me.txt_Grade_6.Name = "txt_Grade_6"
        Me.txt_Grade_6.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decorat" &
    "ion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-wr" &
    "ap-mode: nowrap"
        Me.txt_Grade_6.SummaryGroup = ""
        Me.txt_Grade_6.Text = "grade"
        Me.txt_Grade_6.Top = 1.573!
        Me.txt_Grade_6.Width = 5.812!
        '
        'lbl_GrpTots_Letter7
        '
        Me.lbl_GrpTots_Letter7.Height = 0.239!
        Me.lbl_GrpTots_Letter7.HyperLink = Nothing
        Me.lbl_GrpTots_Letter7.Left = 0.06300002!
        Me.lbl_GrpTots_Letter7.Name = "lbl_GrpTots_Letter7"
        Me.lbl_GrpTots_Letter7.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Letter7.Text = "(7)"
        Me.lbl_GrpTots_Letter7.Top = 1.812!
        Me.lbl_GrpTots_Letter7.Width = 0.313!
        '
        'txt_GrpTots_Line7
        '
        Me.txt_GrpTots_Line7.CanGrow = False
        Me.txt_GrpTots_Line7.DistinctField = ""
        Me.txt_GrpTots_Line7.Height = 0.1875!
        Me.txt_GrpTots_Line7.Left = 6.313!
        Me.txt_GrpTots_Line7.Name = "txt_GrpTots_Line7"
        Me.txt_GrpTots_Line7.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_Line7.SummaryGroup = ""
        Me.txt_GrpTots_Line7.Text = "  1,234"
        Me.txt_GrpTots_Line7.Top = 1.812!
        Me.txt_GrpTots_Line7.Width = 0.6875!
        '
        'txt_Grade_7
        '
        Me.txt_Grade_7.CanGrow = False
        Me.txt_Grade_7.DistinctField = ""
        Me.txt_Grade_7.Height = 0.1875!
        Me.txt_Grade_7.Left = 0.377!
        Me.txt_Grade_7.MultiLine = False
        Me.txt_Grade_7.Name = "txt_Grade_7"
        Me.txt_Grade_7.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decorat" &
    "ion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-wr" &
    "ap-mode: nowrap"
        Me.txt_Grade_7.SummaryGroup = ""
        Me.txt_Grade_7.Text = "grade"
        Me.txt_Grade_7.Top = 1.812!
        Me.txt_Grade_7.Width = 5.811999!
        '
        'lbl_GrpTots_Letter5a
        '
        Me.lbl_GrpTots_Letter5a.Height = 0.239!
        Me.lbl_GrpTots_Letter5a.HyperLink = Nothing
        Me.lbl_GrpTots_Letter5a.Left = 0.0620001!
        Me.lbl_GrpTots_Letter5a.Name = "lbl_GrpTots_Letter5a"
        Me.lbl_GrpTots_Letter5a.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_Letter5a.Text = "(5a)"
        Me.lbl_GrpTots_Letter5a.Top = 1.323!
        Me.lbl_GrpTots_Letter5a.Width = 0.313!
        '
        'txt_GrpTots_Line5a
        '
        Me.txt_GrpTots_Line5a.CanGrow = False
        Me.txt_GrpTots_Line5a.DistinctField = ""
        Me.txt_GrpTots_Line5a.Height = 0.1875!
        Me.txt_GrpTots_Line5a.Left = 6.310999!
        Me.txt_GrpTots_Line5a.Name = "txt_GrpTots_Line5a"
        Me.txt_GrpTots_Line5a.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_Line5a.SummaryGroup = ""
        Me.txt_GrpTots_Line5a.Text = "  1,234"
        Me.txt_GrpTots_Line5a.Top = 1.312!
        Me.txt_GrpTots_Line5a.Width = 0.6875!
        '
        'txt_Grade_5a
        '
        Me.txt_Grade_5a.CanGrow = False
        Me.txt_Grade_5a.DistinctField = ""
        Me.txt_Grade_5a.Height = 0.1875!
        Me.txt_Grade_5a.Left = 0.375!
        Me.txt_Grade_5a.MultiLine = False
        Me.txt_Grade_5a.Name = "txt_Grade_5a"
        Me.txt_Grade_5a.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decorat" &
    "ion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-wr" &
    "ap-mode: nowrap"
        Me.txt_Grade_5a.SummaryGroup = ""
        Me.txt_Grade_5a.Text = "grade"
        Me.txt_Grade_5a.Top = 1.312!
        Me.txt_Grade_5a.Width = 5.811999!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.2604165!
        Me.PageFooter.Name = "PageFooter"
        '
        'GroupHdr
        '
        Me.GroupHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_GrpTots_G, Me.lbl_GrpTots_H, Me.txt_GrpTots_G, Me.txt_GrpTots_H, Me.lbl_GrpTots_LetterG, Me.lbl_GrpTots_LetterH, Me.Line1})
        Me.GroupHdr.Height = 0.8437501!
        Me.GroupHdr.Name = "GroupHdr"
        '
        'lbl_GrpTots_G
        '
        Me.lbl_GrpTots_G.DataField = ""
        Me.lbl_GrpTots_G.Height = 0.3125!
        Me.lbl_GrpTots_G.HyperLink = Nothing
        Me.lbl_GrpTots_G.Left = 0.312!
        Me.lbl_GrpTots_G.Name = "lbl_GrpTots_G"
        Me.lbl_GrpTots_G.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_G.Text = "What is the total number of students K-12 in your district/non-public school with " &
    "at least one conscientious exemption?"
        Me.lbl_GrpTots_G.Top = 0.0625!
        Me.lbl_GrpTots_G.Width = 5.2505!
        '
        'lbl_GrpTots_H
        '
        Me.lbl_GrpTots_H.DataField = ""
        Me.lbl_GrpTots_H.Height = 0.1875!
        Me.lbl_GrpTots_H.HyperLink = Nothing
        Me.lbl_GrpTots_H.Left = 0.312!
        Me.lbl_GrpTots_H.Name = "lbl_GrpTots_H"
        Me.lbl_GrpTots_H.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_H.Text = "What is your total district/non-public school enrollment for K-12?"
        Me.lbl_GrpTots_H.Top = 0.448!
        Me.lbl_GrpTots_H.Width = 5.25!
        '
        'txt_GrpTots_G
        '
        Me.txt_GrpTots_G.CanGrow = False
        Me.txt_GrpTots_G.DataField = ""
        Me.txt_GrpTots_G.DistinctField = ""
        Me.txt_GrpTots_G.Height = 0.1875!
        Me.txt_GrpTots_G.Left = 6.311!
        Me.txt_GrpTots_G.Name = "txt_GrpTots_G"
        Me.txt_GrpTots_G.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_G.SummaryGroup = ""
        Me.txt_GrpTots_G.Text = "  1,234"
        Me.txt_GrpTots_G.Top = 0.062!
        Me.txt_GrpTots_G.Width = 0.6875!
        '
        'txt_GrpTots_H
        '
        Me.txt_GrpTots_H.CanGrow = False
        Me.txt_GrpTots_H.DataField = ""
        Me.txt_GrpTots_H.DistinctField = ""
        Me.txt_GrpTots_H.Height = 0.1875!
        Me.txt_GrpTots_H.Left = 6.312!
        Me.txt_GrpTots_H.Name = "txt_GrpTots_H"
        Me.txt_GrpTots_H.Style = "color: Black; text-align: right; text-decoration: underline; ddo-char-set: 0"
        Me.txt_GrpTots_H.SummaryGroup = ""
        Me.txt_GrpTots_H.Text = "  1,234"
        Me.txt_GrpTots_H.Top = 0.437!
        Me.txt_GrpTots_H.Width = 0.6869998!
        '
        'lbl_GrpTots_LetterG
        '
        Me.lbl_GrpTots_LetterG.DataField = ""
        Me.lbl_GrpTots_LetterG.Height = 0.239!
        Me.lbl_GrpTots_LetterG.HyperLink = Nothing
        Me.lbl_GrpTots_LetterG.Left = 0.062!
        Me.lbl_GrpTots_LetterG.Name = "lbl_GrpTots_LetterG"
        Me.lbl_GrpTots_LetterG.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_LetterG.Text = "(G)"
        Me.lbl_GrpTots_LetterG.Top = 0.06200001!
        Me.lbl_GrpTots_LetterG.Width = 0.25!
        '
        'lbl_GrpTots_LetterH
        '
        Me.lbl_GrpTots_LetterH.DataField = ""
        Me.lbl_GrpTots_LetterH.Height = 0.239!
        Me.lbl_GrpTots_LetterH.HyperLink = Nothing
        Me.lbl_GrpTots_LetterH.Left = 0.06200004!
        Me.lbl_GrpTots_LetterH.Name = "lbl_GrpTots_LetterH"
        Me.lbl_GrpTots_LetterH.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_GrpTots_LetterH.Text = "(H)"
        Me.lbl_GrpTots_LetterH.Top = 0.437!
        Me.lbl_GrpTots_LetterH.Width = 0.25!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0.06199998!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.7500001!
        Me.Line1.Width = 7.375!
        Me.Line1.X1 = 0.06199998!
        Me.Line1.X2 = 7.437!
        Me.Line1.Y1 = 0.7500001!
        Me.Line1.Y2 = 0.7500001!
        '
        'GroupFtr
        '
        Me.GroupFtr.Height = 0.01041658!
        Me.GroupFtr.Name = "GroupFtr"
        '
        'RptTexasCompl
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Right = 0.75!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFtr)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
            "ont-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_GrpTots_Line1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_Line1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Line2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_Line2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Letter1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Letter2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Letter3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Letter4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Letter5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Letter6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_Line3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_Line4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_Line5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_Line6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Letter7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_Line7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_Letter5a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_Line5a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade_5a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_G, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_G, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GrpTots_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_LetterG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_GrpTots_LetterH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents GroupHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter

    Friend WithEvents lin_Sig2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents SubRptTXImm1 As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_GrpTots_G As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_GrpTots_H As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_GrpTots_G As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_GrpTots_H As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_GrpTots_Line1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_GrpTots_Line1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_GrpTots_Line2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_GrpTots_Line2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_GrpTots_LetterG As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_GrpTots_Letter1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_GrpTots_Letter2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_GrpTots_Letter3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_GrpTots_Letter4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_GrpTots_Letter5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_GrpTots_Letter6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_GrpTots_Line3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_GrpTots_Line4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_GrpTots_Line5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_GrpTots_Line6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_GrpTots_LetterH As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Grade_1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Grade_2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Grade_3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Grade_4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Grade_5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Grade_6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents lbl_GrpTots_Letter7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_GrpTots_Line7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Grade_7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_GrpTots_Letter5a As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_GrpTots_Line5a As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Grade_5a As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
