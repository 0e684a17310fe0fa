<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptSubProcsLstSumry
    Inherits NABaseSubRpt

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Bod1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Proc As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Instructions As GrapeCity.ActiveReports.SectionReportModel.TextBox

    ' NOTE: The following procedure is required by the ActiveReports Designer
    ' It can be modified using the ActiveReports Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager((GetType(RptSubProcsLstSumry)))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Bod1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Proc = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Instructions = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Bod1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Proc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Instructions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.01041667!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Bod1, Me.txt_Proc, Me.lbl_Bod7, Me.txt_Instructions})
        Me.Detail.Height = 0.5729167!
        Me.Detail.Name = "Detail"
        '
        'lbl_Bod1
        '
        Me.lbl_Bod1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Bod1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Bod1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Bod1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Bod1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Bod1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Bod1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Bod1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Bod1.Height = 0.1875!
        Me.lbl_Bod1.HyperLink = Nothing
        Me.lbl_Bod1.Left = 0!
        Me.lbl_Bod1.MultiLine = False
        Me.lbl_Bod1.Name = "lbl_Bod1"
        Me.lbl_Bod1.Style = "text-align: right; "
        Me.lbl_Bod1.Text = "Procedure:"
        Me.lbl_Bod1.Top = 0.1875!
        Me.lbl_Bod1.Width = 0.8125!
        '
        'txt_Proc
        '
        Me.txt_Proc.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Proc.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Proc.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Proc.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Proc.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Proc.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Proc.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Proc.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Proc.CanGrow = False
        Me.txt_Proc.Height = 0.1875!
        Me.txt_Proc.Left = 0.875!
        Me.txt_Proc.MultiLine = False
        Me.txt_Proc.Name = "txt_Proc"
        Me.txt_Proc.Style = "ddo-char-set: 0; font-weight: bold; font-size: 9.75pt; "
        Me.txt_Proc.Text = Nothing
        Me.txt_Proc.Top = 0.1875!
        Me.txt_Proc.Width = 4.125!
        '
        'lbl_Bod7
        '
        Me.lbl_Bod7.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Bod7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Bod7.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Bod7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Bod7.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Bod7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Bod7.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Bod7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Bod7.Height = 0.1875!
        Me.lbl_Bod7.HyperLink = Nothing
        Me.lbl_Bod7.Left = 0!
        Me.lbl_Bod7.MultiLine = False
        Me.lbl_Bod7.Name = "lbl_Bod7"
        Me.lbl_Bod7.Style = "text-align: right; "
        Me.lbl_Bod7.Text = "Description:"
        Me.lbl_Bod7.Top = 0.375!
        Me.lbl_Bod7.Width = 0.8125!
        '
        'txt_Instructions
        '
        Me.txt_Instructions.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Instructions.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Instructions.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Instructions.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Instructions.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Instructions.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Instructions.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Instructions.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Instructions.Height = 0.1875!
        Me.txt_Instructions.Left = 0.875!
        Me.txt_Instructions.Name = "txt_Instructions"
        Me.txt_Instructions.Style = ""
        Me.txt_Instructions.Text = Nothing
        Me.txt_Instructions.Top = 0.375!
        Me.txt_Instructions.Width = 6.375!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptSubProcsLstSumry
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.3!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size:" &
            " 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "He" &
            "ading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Bod1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Proc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Instructions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
