Option Explicit On
Option Strict On

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptSubAllergy
    Inherits NABaseSubRpt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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
        Dim resources As New System.Resources.ResourceManager(GetType(RptSubAllergy))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Name = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Descrip = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GroupHeader1 = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GroupFooter1 = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.lbl_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Descrip, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Name, Me.txt_Descrip})
        Me.Detail.Height = 0.2708333!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'lbl_Name
        '
        Me.lbl_Name.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Name.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Name.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Name.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Name.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Name.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Name.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Name.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Name.Height = 0.1875!
        Me.lbl_Name.HyperLink = Nothing
        Me.lbl_Name.Left = 0!
        Me.lbl_Name.MultiLine = False
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Style = ""
        Me.lbl_Name.Text = Nothing
        Me.lbl_Name.Top = 0.0625!
        Me.lbl_Name.Width = 0.9375!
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
        Me.txt_Descrip.Left = 1.0!
        Me.txt_Descrip.Name = "txt_Descrip"
        Me.txt_Descrip.Style = ""
        Me.txt_Descrip.Text = Nothing
        Me.txt_Descrip.Top = 0.0625!
        Me.txt_Descrip.Width = 6.1875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.02083333!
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
        Me.Label1.Left = 0!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label1.Text = "Allergies"
        Me.Label1.Top = 0!
        Me.Label1.Width = 1.25!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.02083333!
        Me.GroupFooter1.KeepTogether = True
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'RptSubAllergy
        '
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.3!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Descrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lbl_Name As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Descrip As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
