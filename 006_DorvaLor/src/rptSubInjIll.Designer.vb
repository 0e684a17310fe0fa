<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptSubInjIll
    Inherits NABaseSubRpt

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptSubInjIll))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_From = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Descrip = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_To = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GroupHeader1 = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GroupFooter1 = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.lbl_From, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Descrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.02083333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_From, Me.txt_Descrip, Me.Line1, Me.lbl_To})
        Me.Detail.Height = 0.2604167!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'lbl_From
        '
        Me.lbl_From.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_From.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_From.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_From.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_From.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_From.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_From.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_From.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_From.Height = 0.1875!
        Me.lbl_From.HyperLink = Nothing
        Me.lbl_From.Left = 0.0!
        Me.lbl_From.MultiLine = False
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Style = "text-align: right; "
        Me.lbl_From.Text = Nothing
        Me.lbl_From.Top = 0.0625!
        Me.lbl_From.Width = 0.625!
        '
        'txt_Descrip
        '
        Me.txt_Descrip.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Height = 0.1875!
        Me.txt_Descrip.Left = 1.4375!
        Me.txt_Descrip.Name = "txt_Descrip"
        Me.txt_Descrip.Style = ""
        Me.txt_Descrip.Text = Nothing
        Me.txt_Descrip.Top = 0.0625!
        Me.txt_Descrip.Width = 5.8125!
        '
        'Line1
        '
        Me.Line1.Border.BottomColor = System.Drawing.Color.Black
        Me.Line1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.LeftColor = System.Drawing.Color.Black
        Me.Line1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.RightColor = System.Drawing.Color.Black
        Me.Line1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.TopColor = System.Drawing.Color.Black
        Me.Line1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.65625!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.16!
        Me.Line1.Width = 0.0625!
        Me.Line1.X1 = 0.65625!
        Me.Line1.X2 = 0.71875!
        Me.Line1.Y1 = 0.16!
        Me.Line1.Y2 = 0.16!
        '
        'lbl_To
        '
        Me.lbl_To.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_To.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_To.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_To.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_To.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_To.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_To.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_To.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_To.Height = 0.1875!
        Me.lbl_To.HyperLink = Nothing
        Me.lbl_To.Left = 0.75!
        Me.lbl_To.MultiLine = False
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Style = "text-align: right; "
        Me.lbl_To.Text = Nothing
        Me.lbl_To.Top = 0.0625!
        Me.lbl_To.Width = 0.625!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.03125!
        Me.PageFooter.Name = "PageFooter"
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label1})
        Me.GroupHeader1.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.FirstDetail
        Me.GroupHeader1.Height = 0.25!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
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
        Me.Label1.Height = 0.25!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label1.Text = "Health History"
        Me.Label1.Top = 0.0!
        Me.Label1.Width = 1.8125!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.02083333!
        Me.GroupFooter1.KeepTogether = True
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'RptSubInjIll
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.375!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ital" &
            "ic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_From, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Descrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lbl_From As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Descrip As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_To As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
