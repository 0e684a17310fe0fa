Imports System.ComponentModel
Imports System.Drawing
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptOregonComplSub1
    Inherits NABaseSubRpt

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private ARcomponents As System.ComponentModel.IContainer

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptOregonComplSub1))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_TtlEnrollment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NotCounted = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_AdjEnrollment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Complete = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Relig = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Medical_T = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Incomp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NoRecord = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Medical_P = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TtlEnrollment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotCounted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AdjEnrollment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Complete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Relig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Medical_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Incomp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Medical_P, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label5, Me.Label7, Me.Label8, Me.Label9, Me.txt_TtlEnrollment, Me.txt_NotCounted, Me.txt_AdjEnrollment, Me.txt_Complete, Me.txt_Relig, Me.txt_Medical_T, Me.txt_Incomp, Me.txt_NoRecord, Me.txt_Medical_P, Me.Label11, Me.Label10, Me.Label6, Me.Label12})
        Me.Detail.Height = 2.708333!
        Me.Detail.Name = "Detail"
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0625!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "ddo-char-set: 0"
        Me.Label1.Text = "This section should be completed with information for all of the children in your " & _
    "school or program."
        Me.Label1.Top = 0.0625!
        Me.Label1.Width = 6.375!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.06200004!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "text-align: right; ddo-char-set: 0"
        Me.Label2.Text = "Total enrollment"
        Me.Label2.Top = 0.312!
        Me.Label2.Width = 1.6875!
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0.0625!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "text-align: right; ddo-char-set: 0"
        Me.Label3.Text = "Children not to be counted"
        Me.Label3.Top = 0.5625!
        Me.Label3.Width = 1.6875!
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 0.0625!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "text-align: right; ddo-char-set: 0"
        Me.Label4.Text = "Adjusted enrollment"
        Me.Label4.Top = 0.8125!
        Me.Label4.Width = 1.6875!
        '
        'Label5
        '
        Me.Label5.Height = 0.1875!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 3.0!
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "ddo-char-set: 0"
        Me.Label5.Text = "Number complete or up-to-date"
        Me.Label5.Top = 1.1875!
        Me.Label5.Width = 2.3125!
        '
        'Label7
        '
        Me.Label7.Height = 0.1875!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 3.0!
        Me.Label7.Name = "Label7"
        Me.Label7.Style = "ddo-char-set: 0"
        Me.Label7.Text = "Number nonmedical exemptions"
        Me.Label7.Top = 1.4375!
        Me.Label7.Width = 2.8125!
        '
        'Label8
        '
        Me.Label8.Height = 0.1875!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 3.0!
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "ddo-char-set: 0"
        Me.Label8.Text = "Number temporary medical exemptions"
        Me.Label8.Top = 1.9375!
        Me.Label8.Width = 2.8125!
        '
        'Label9
        '
        Me.Label9.Height = 0.1875!
        Me.Label9.HyperLink = Nothing
        Me.Label9.Left = 3.0!
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "ddo-char-set: 0"
        Me.Label9.Text = "Number incomplete/insufficient"
        Me.Label9.Top = 2.1875!
        Me.Label9.Width = 2.3125!
        '
        'txt_TtlEnrollment
        '
        Me.txt_TtlEnrollment.CanGrow = False
        Me.txt_TtlEnrollment.Height = 0.1875!
        Me.txt_TtlEnrollment.Left = 1.8125!
        Me.txt_TtlEnrollment.MultiLine = False
        Me.txt_TtlEnrollment.Name = "txt_TtlEnrollment"
        Me.txt_TtlEnrollment.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_TtlEnrollment.Text = "12,345"
        Me.txt_TtlEnrollment.Top = 0.3125!
        Me.txt_TtlEnrollment.Width = 1.0!
        '
        'txt_NotCounted
        '
        Me.txt_NotCounted.CanGrow = False
        Me.txt_NotCounted.Height = 0.1875!
        Me.txt_NotCounted.Left = 1.8125!
        Me.txt_NotCounted.MultiLine = False
        Me.txt_NotCounted.Name = "txt_NotCounted"
        Me.txt_NotCounted.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_NotCounted.Text = "123"
        Me.txt_NotCounted.Top = 0.5625!
        Me.txt_NotCounted.Width = 1.0!
        '
        'txt_AdjEnrollment
        '
        Me.txt_AdjEnrollment.CanGrow = False
        Me.txt_AdjEnrollment.Height = 0.1875!
        Me.txt_AdjEnrollment.Left = 1.8125!
        Me.txt_AdjEnrollment.MultiLine = False
        Me.txt_AdjEnrollment.Name = "txt_AdjEnrollment"
        Me.txt_AdjEnrollment.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_AdjEnrollment.Text = "12,222"
        Me.txt_AdjEnrollment.Top = 0.8125!
        Me.txt_AdjEnrollment.Width = 1.0!
        '
        'txt_Complete
        '
        Me.txt_Complete.CanGrow = False
        Me.txt_Complete.Height = 0.1875!
        Me.txt_Complete.Left = 1.9375!
        Me.txt_Complete.MultiLine = False
        Me.txt_Complete.Name = "txt_Complete"
        Me.txt_Complete.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Complete.Text = "12,072"
        Me.txt_Complete.Top = 1.1875!
        Me.txt_Complete.Width = 1.0!
        '
        'txt_Relig
        '
        Me.txt_Relig.CanGrow = False
        Me.txt_Relig.Height = 0.1875!
        Me.txt_Relig.Left = 1.9375!
        Me.txt_Relig.MultiLine = False
        Me.txt_Relig.Name = "txt_Relig"
        Me.txt_Relig.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Relig.Text = "40"
        Me.txt_Relig.Top = 1.4375!
        Me.txt_Relig.Width = 1.0!
        '
        'txt_Medical_T
        '
        Me.txt_Medical_T.CanGrow = False
        Me.txt_Medical_T.Height = 0.1875!
        Me.txt_Medical_T.Left = 1.9375!
        Me.txt_Medical_T.MultiLine = False
        Me.txt_Medical_T.Name = "txt_Medical_T"
        Me.txt_Medical_T.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Medical_T.Text = "30"
        Me.txt_Medical_T.Top = 1.9375!
        Me.txt_Medical_T.Width = 1.0!
        '
        'txt_Incomp
        '
        Me.txt_Incomp.CanGrow = False
        Me.txt_Incomp.Height = 0.1875!
        Me.txt_Incomp.Left = 1.9375!
        Me.txt_Incomp.MultiLine = False
        Me.txt_Incomp.Name = "txt_Incomp"
        Me.txt_Incomp.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Incomp.Text = "20"
        Me.txt_Incomp.Top = 2.1875!
        Me.txt_Incomp.Width = 1.0!
        '
        'txt_NoRecord
        '
        Me.txt_NoRecord.CanGrow = False
        Me.txt_NoRecord.Height = 0.1875!
        Me.txt_NoRecord.Left = 1.9375!
        Me.txt_NoRecord.MultiLine = False
        Me.txt_NoRecord.Name = "txt_NoRecord"
        Me.txt_NoRecord.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_NoRecord.Text = "10"
        Me.txt_NoRecord.Top = 2.4375!
        Me.txt_NoRecord.Width = 1.0!
        '
        'txt_Medical_P
        '
        Me.txt_Medical_P.CanGrow = False
        Me.txt_Medical_P.Height = 0.1875!
        Me.txt_Medical_P.Left = 1.9375!
        Me.txt_Medical_P.MultiLine = False
        Me.txt_Medical_P.Name = "txt_Medical_P"
        Me.txt_Medical_P.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_Medical_P.Text = "30"
        Me.txt_Medical_P.Top = 1.6875!
        Me.txt_Medical_P.Width = 1.0!
        '
        'Label11
        '
        Me.Label11.Height = 0.1875!
        Me.Label11.HyperLink = Nothing
        Me.Label11.Left = 3.0!
        Me.Label11.Name = "Label11"
        Me.Label11.Style = "ddo-char-set: 0"
        Me.Label11.Text = "Number permanent medical exemptions"
        Me.Label11.Top = 1.6875!
        Me.Label11.Width = 2.8125!
        '
        'Label10
        '
        Me.Label10.Height = 0.1875!
        Me.Label10.HyperLink = Nothing
        Me.Label10.Left = 3.0!
        Me.Label10.Name = "Label10"
        Me.Label10.Style = "ddo-char-set: 0"
        Me.Label10.Text = "Number no record"
        Me.Label10.Top = 2.4375!
        Me.Label10.Width = 1.875!
        '
        'Label6
        '
        Me.Label6.Height = 0.1875!
        Me.Label6.HyperLink = Nothing
        Me.Label6.Left = 3.333!
        Me.Label6.Name = "Label6"
        Me.Label6.Style = "text-align: right; ddo-char-set: 0"
        Me.Label6.Text = "Assessment date"
        Me.Label6.Top = 0.562!
        Me.Label6.Width = 1.6875!
        '
        'Label12
        '
        Me.Label12.Height = 0.1875!
        Me.Label12.HyperLink = Nothing
        Me.Label12.Left = 5.114!
        Me.Label12.Name = "Label12"
        Me.Label12.Style = "text-align: left; ddo-char-set: 0"
        Me.Label12.Text = "10/18/23"
        Me.Label12.Top = 0.562!
        Me.Label12.Width = 1.6875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.1875!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptOregonComplSub1
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0!
        Me.PageSettings.Margins.Left = 0!
        Me.PageSettings.Margins.Right = 0!
        Me.PageSettings.Margins.Top = 0!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.4375!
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
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TtlEnrollment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotCounted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AdjEnrollment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Complete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Relig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Medical_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Incomp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Medical_P, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_TtlEnrollment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NotCounted As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_AdjEnrollment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Complete As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Relig As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Medical_T As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Incomp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NoRecord As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Medical_P As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label12 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
