<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptMedicaidLstVeltazo
    Inherits NABaseSubRpt

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader1 As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter1 As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptMedicaidLstVeltazo))
        Me.PageHeader1 = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.PageFooter1 = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.lbl_Hdr_0 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr_1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr_2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Code = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Units = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        CType(Me.lbl_Hdr_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Units, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'PageHeader1
        '
        Me.PageHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr_0, Me.lbl_Hdr_1, Me.lbl_Hdr_2})
        Me.PageHeader1.Height = 0.1979167!
        Me.PageHeader1.Name = "PageHeader1"
        '
        'Detail
        '
        Me.Detail.ColumnCount = 3
        Me.Detail.ColumnDirection = GrapeCity.ActiveReports.SectionReportModel.ColumnDirection.AcrossDown
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Date, Me.txt_Code, Me.txt_Units})
        Me.Detail.Height = 0.2604166!
        Me.Detail.Name = "Detail"
        '
        'PageFooter1
        '
        Me.PageFooter1.Height = 0!
        Me.PageFooter1.Name = "PageFooter1"
        '
        'lbl_Hdr_0
        '
        Me.lbl_Hdr_0.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr_0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_0.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr_0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_0.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr_0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_0.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr_0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_0.Height = 0.1875!
        Me.lbl_Hdr_0.HyperLink = Nothing
        Me.lbl_Hdr_0.Left = 0!
        Me.lbl_Hdr_0.Name = "lbl_Hdr_0"
        Me.lbl_Hdr_0.Style = "text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr_0.Text = "Date"
        Me.lbl_Hdr_0.Top = 0!
        Me.lbl_Hdr_0.Width = 0.9375!
        '
        'lbl_Hdr_1
        '
        Me.lbl_Hdr_1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr_1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr_1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr_1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr_1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_1.Height = 0.1875!
        Me.lbl_Hdr_1.HyperLink = Nothing
        Me.lbl_Hdr_1.Left = 0.9375!
        Me.lbl_Hdr_1.Name = "lbl_Hdr_1"
        Me.lbl_Hdr_1.Style = "text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr_1.Text = "Code"
        Me.lbl_Hdr_1.Top = 0!
        Me.lbl_Hdr_1.Width = 0.6875!
        '
        'lbl_Hdr_2
        '
        Me.lbl_Hdr_2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr_2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr_2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr_2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr_2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr_2.Height = 0.1875!
        Me.lbl_Hdr_2.HyperLink = Nothing
        Me.lbl_Hdr_2.Left = 1.625!
        Me.lbl_Hdr_2.Name = "lbl_Hdr_2"
        Me.lbl_Hdr_2.Style = "text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr_2.Text = "Units"
        Me.lbl_Hdr_2.Top = 0!
        Me.lbl_Hdr_2.Width = 0.6875!
        '
        'txt_Date
        '
        Me.txt_Date.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Date.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Date.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Date.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Date.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Height = 0.1875!
        Me.txt_Date.Left = 0!
        Me.txt_Date.MultiLine = False
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Style = "text-align: center; "
        Me.txt_Date.Text = "12/31/07"
        Me.txt_Date.Top = 0!
        Me.txt_Date.Width = 0.9375!
        '
        'txt_Code
        '
        Me.txt_Code.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Code.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Code.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Code.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Code.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Code.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Code.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Code.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Code.Height = 0.1875!
        Me.txt_Code.Left = 0.9375!
        Me.txt_Code.MultiLine = False
        Me.txt_Code.Name = "txt_Code"
        Me.txt_Code.Style = "text-align: center; "
        Me.txt_Code.Text = "I"
        Me.txt_Code.Top = 0!
        Me.txt_Code.Width = 0.6875!
        '
        'txt_Units
        '
        Me.txt_Units.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Units.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Units.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Units.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Units.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Units.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Units.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Units.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Units.Height = 0.1875!
        Me.txt_Units.Left = 1.625!
        Me.txt_Units.MultiLine = False
        Me.txt_Units.Name = "txt_Units"
        Me.txt_Units.Style = "text-align: center; "
        Me.txt_Units.Text = "2"
        Me.txt_Units.Top = 0!
        Me.txt_Units.Width = 0.6875!
        '
        'RptMedicaidLstVeltazo
        '
        Me.MasterReport = false
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.3!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma"& _ 
            "l; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ital"& _ 
            "ic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Units, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit
    End Sub
    Friend WithEvents lbl_Hdr_0 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr_1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr_2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Code As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Units As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
