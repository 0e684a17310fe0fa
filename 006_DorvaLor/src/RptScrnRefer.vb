Option Compare Text
Option Strict Off
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.GenDB
Imports DorvaLor.RptStuf
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section

' V2.8.15  4/17/13  Revamped to removed conversion to table and make it independant.

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptScrnRefer
    Inherits NABaseRpt

    ' V2.9.15 
    Private subrptno As Integer             ' determine which subrpt called me

#Region " ActiveReports Designer generated code "

    ''' <summary>
    ''' Lays out a printed list with one row per screening, under a header of column labels, and
    ''' fills each detail row from the current data row dr in Detail_Format. ReportStart copies
    ''' ReportData.SubReportNo into subrptno before any rows are formatted. Detail_Format then uses
    ''' it to drop repeated student/screening rows (25) and to add the Under_Care note (5). Each row
    ''' is either skipped by advancing the data with nothing printed, or printed, counted in
    ''' CurrentRecord and written to the review table. Static locals in Detail_Format carry the
    ''' first-row setup and the previous row's key from one call to the next.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit dispose releases ARcomponents; the base class is disposed in both
        ' cases.
        If disposing Then
            If Not ARcomponents Is Nothing Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following declaration is required by the ActiveReports Designer, and
    'can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Private ARcomponents As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptScrnRefer))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Measure = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TeacherName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ScrDate = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ScrDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lin_Header2})
        Me.PageHeader.Height = 1.135417!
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
        Me.lbl_Hdr1.Left = 2.125!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center; "
        Me.lbl_Hdr1.Text = "Grade"
        Me.lbl_Hdr1.Top = 0.9375!
        Me.lbl_Hdr1.Width = 0.4375!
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
        Me.lbl_Hdr2.Left = 0.0625!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = ""
        Me.lbl_Hdr2.Text = "  Name / ID / DOB"
        Me.lbl_Hdr2.Top = 0.9375!
        Me.lbl_Hdr2.Width = 2.0!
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
        Me.lbl_Hdr3.Left = 2.625!
        Me.lbl_Hdr3.MultiLine = False
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = ""
        Me.lbl_Hdr3.Text = "  Teacher"
        Me.lbl_Hdr3.Top = 0.9375!
        Me.lbl_Hdr3.Width = 1.625!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Height = 0.1875!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 4.3125!
        Me.lbl_Hdr4.MultiLine = False
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = ""
        Me.lbl_Hdr4.Text = "M/F"
        Me.lbl_Hdr4.Top = 0.9375!
        Me.lbl_Hdr4.Width = 0.3125!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Height = 0.3125!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.6875!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center; "
        Me.lbl_Hdr6.Text = "Screening Date"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.6875!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Height = 0.1875!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 5.4375!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: center; "
        Me.lbl_Hdr7.Text = "Result"
        Me.lbl_Hdr7.Top = 0.9375!
        Me.lbl_Hdr7.Width = 1.5!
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
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.125!
        Me.lin_Header2.Width = 6.875!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 6.9375!
        Me.lin_Header2.Y1 = 1.125!
        Me.lin_Header2.Y2 = 1.125!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Gender, Me.txt_Measure, Me.txt_StudentName, Me.txt_TeacherName, Me.txt_ScrDate})
        Me.Detail.Height = 0.2604167!
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 2.125!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: center; "
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.4375!
        '
        'txt_Gender
        '
        Me.txt_Gender.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Gender.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Gender.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Gender.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Gender.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Gender.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Gender.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Gender.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Gender.CanGrow = False
        Me.txt_Gender.Height = 0.1875!
        Me.txt_Gender.Left = 4.3125!
        Me.txt_Gender.MultiLine = False
        Me.txt_Gender.Name = "txt_Gender"
        Me.txt_Gender.Style = "text-align: center; "
        Me.txt_Gender.Text = Nothing
        Me.txt_Gender.Top = 0.0625!
        Me.txt_Gender.Width = 0.3125!
        '
        'txt_Measure
        '
        Me.txt_Measure.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Measure.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Measure.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Measure.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Measure.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Measure.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Measure.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Measure.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Measure.CanShrink = True
        Me.txt_Measure.Height = 0.1875!
        Me.txt_Measure.Left = 5.4375!
        Me.txt_Measure.Name = "txt_Measure"
        Me.txt_Measure.Style = "text-align: center; "
        Me.txt_Measure.Text = Nothing
        Me.txt_Measure.Top = 0.0625!
        Me.txt_Measure.Width = 1.5!
        '
        'txt_StudentName
        '
        Me.txt_StudentName.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_StudentName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudentName.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_StudentName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudentName.Border.RightColor = System.Drawing.Color.Black
        Me.txt_StudentName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudentName.Border.TopColor = System.Drawing.Color.Black
        Me.txt_StudentName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudentName.Height = 0.1875!
        Me.txt_StudentName.Left = 0.0625!
        Me.txt_StudentName.Name = "txt_StudentName"
        Me.txt_StudentName.Style = ""
        Me.txt_StudentName.Text = Nothing
        Me.txt_StudentName.Top = 0.0625!
        Me.txt_StudentName.Width = 2.0!
        '
        'txt_TeacherName
        '
        Me.txt_TeacherName.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_TeacherName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TeacherName.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_TeacherName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TeacherName.Border.RightColor = System.Drawing.Color.Black
        Me.txt_TeacherName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TeacherName.Border.TopColor = System.Drawing.Color.Black
        Me.txt_TeacherName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TeacherName.CanGrow = False
        Me.txt_TeacherName.Height = 0.1875!
        Me.txt_TeacherName.Left = 2.625!
        Me.txt_TeacherName.MultiLine = False
        Me.txt_TeacherName.Name = "txt_TeacherName"
        Me.txt_TeacherName.Style = ""
        Me.txt_TeacherName.Text = Nothing
        Me.txt_TeacherName.Top = 0.0625!
        Me.txt_TeacherName.Width = 1.625!
        '
        'txt_ScrDate
        '
        Me.txt_ScrDate.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_ScrDate.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrDate.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_ScrDate.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrDate.Border.RightColor = System.Drawing.Color.Black
        Me.txt_ScrDate.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrDate.Border.TopColor = System.Drawing.Color.Black
        Me.txt_ScrDate.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrDate.CanGrow = False
        Me.txt_ScrDate.Height = 0.1875!
        Me.txt_ScrDate.Left = 4.6875!
        Me.txt_ScrDate.MultiLine = False
        Me.txt_ScrDate.Name = "txt_ScrDate"
        Me.txt_ScrDate.Style = "text-align: center; "
        Me.txt_ScrDate.Text = Nothing
        Me.txt_ScrDate.Top = 0.0625!
        Me.txt_ScrDate.Width = 0.6875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScrnRefer
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.75!
        Me.PageSettings.Margins.Left = 0.75!
        Me.PageSettings.Margins.Right = 0.75!
        Me.PageSettings.Margins.Top = 0.75!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font" & _
                    "-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ScrDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' Each header label shares Left and Width with the detail box beneath it, so moving one column
    ''' means moving its pair. For example, Grade sits at 2.125 with width 0.4375 in both the header
    ''' and the detail row.
    ''' </summary>
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' The rule runs from 0.0625 to 6.9375, which stays inside the 7.0 inch PrintWidth.
    ''' </summary>
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Measure As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TeacherName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_ScrDate As GrapeCity.ActiveReports.SectionReportModel.TextBox
#End Region

    ''' <summary>
    ''' ActiveReports raises ReportStart before any Detail.Format, so subrptno is set before the
    ''' first row is tested.
    ''' </summary>
    Private Sub RptScrnRefer_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Read once per run; 25 turns on the repeat check below and 5 adds the Under_Care note.
        subrptno = ReportData.SubReportNo
    End Sub
    ''' <summary>
    ''' Runs once per data row and chooses, through LayoutAction, whether the row prints. Grd, Tst
    ''' and NmD are reused scratch strings whose meaning changes as the method goes on.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' CrrYr also serves as the first-row flag, since 0 means it has not been set yet.
        Static CrrYr As Integer
        Static last_student As Integer
        Static last_screen_type As String
        Dim Grd, Tst, NmD As String
        Dim gradeNo, iLevel As Integer
        Dim hgt, wgt As Double
        Dim note As String
        Dim dob As Date

        ' An error from any field read or helper goes to Err_Hndler instead of leaving the event.
        Try
            'V2.7.7 - Need to first check for EOF or BOF else winforms will choke on any dr calls
            If dr Is Nothing Then Exit Sub  'V2.8.6

            ' Static locals keep their values across Format calls, so this block runs only on the
            ' first row. last_student starts at -1 so the first row is never taken as a repeat.
            If CrrYr = 0 Then
                CrrYr = Today.Year
                ' Before the start month, the year is the one the school year began in. For
                ' example, a start month of 8 with a March date gives the previous year.
                If Today.Month < NA_Globals.StartDate.Month Then CrrYr -= 1
                last_student = -1
            End If
            ' studentkey stays 0 for a keyless row, and that 0 is what last_student takes
            ' afterwards.
            Dim studentkey As Integer = 0
            Dim screeningtype As String
            Dim skip As Boolean

            ' A row with no student key prints nothing and resets the repeat check.
            If drInt(dr, "Student_Key") = 0 Then
                skip = True
                screeningtype = ""
            Else
                studentkey = drInt(dr, "Student_Key")
                ' The "+" is stripped so "FAR+" and "FAR" count as the same screening.
                screeningtype = drStr(dr, "Screening_Type") & "|" & drStr(dr, "Screening_Measure").Replace("+", "")

                ' make sure we aren't repeating certain test results
                If subrptno = 25 AndAlso last_student = studentkey AndAlso last_screen_type = screeningtype Then
                    ' The check only compares with the row just before, so repeats are dropped
                    ' only when rows come grouped by student and screening.
                    skip = True
                Else
                    ' Completed screenings need no follow-up, so they are left off.
                    skip = drBool(dr, "Completed")
                End If
            End If

            ' This is set for skipped rows too, so a run of three equal rows drops the second and
            ' third, not just the second.
            last_student = studentkey
            last_screen_type = screeningtype

            ' NextRecord on its own moves to the next row without printing this section.
            If skip Then
                Me.LayoutAction = LayoutAction.NextRecord
            Else
                ' Together, these three flags print this row and then advance to the next one.
                Me.LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
                ' Only printed rows are counted and written to the review table at the end of this
                ' branch.
                CurrentRecord += 1

                ' A nonzero value goes through Calc_Grade and then Convert_Grade to give the text
                ' shown.
                gradeNo = drShrt(dr, "Yr_Started_K")
                ' Yr_Started_K of 0 means the grade is unknown, so it stays blank.
                If gradeNo = 0 Then
                    Grd = "" 'V2.8.3
                Else
                    gradeNo = Calc_Grade(gradeNo)
                    Grd = Convert_Grade(gradeNo)
                End If
                txt_Grade.Text = Grd
                ' From here Grd holds the last name, not the grade. The three name parts go to
                ' Bld_Name.
                Grd = drStr(dr, "Last_Name").Trim
                Tst = drStr(dr, "First_Name").Trim
                NmD = drStr(dr, "Middle_Initial").Trim
                Tst = Bld_Name(Grd, Tst, NmD)
                ' NmD now holds the student ID; the result code below overwrites it.
                NmD = drStr(dr, "Student_ID").Trim
                dob = drDat(dr, "Date_of_Birth", #1/1/1900#)
                ' drDat falls back to 1/1/1900, so any date up to 1/3/1900 counts as missing. For
                ' example, ID S123 with a birth date of 4/5/12 adds the line "S123, 4/5/12".
                If NmD.Length > 0 AndAlso dob > #1/3/1900# Then
                    Tst &= CRLF & NmD & ", " & dob.ToString("M/d/yy")
                ElseIf NmD.Length > 0 Then
                    Tst &= CRLF & NmD
                ElseIf dob > #1/3/1900# Then
                    Tst &= CRLF & dob.ToString("M/d/yy")    'V2.8.4 
                End If
                txt_StudentName.Text = Tst
                txt_Gender.Text = drStr(dr, "Gender")
                ' This uses the same 1/3/1900 cutoff, so a missing screening date prints blank.
                If drDat(dr, "Screening_Date") < #1/3/1900# Then   'V2.7.4
                    Tst = ""
                Else
                    'V2.8.6 - Modified to print 2 digit years
                    Tst = drDat(dr, "Screening_Date").ToString("M/dd/yy")
                End If
                ' The screening date pads the day to two digits (4/05/12), while the birth date
                ' above does not (4/5/12).
                txt_ScrDate.Text = Tst

                'Format result field based on test type
                Tst = drStr(dr, "Screening_Value")
                ' The type is upper-cased before matching, so "vision" and "Vision" both take the
                ' VISION branch.
                Select Case drStr(dr, "Screening_Type").ToUpper
                    Case "VISION" 'Vision or Titmus
                        ' note is Nothing at the start of each call, so it is set to "" before the
                        ' note.Trim test below.
                        note = ""
                        Share_Rpts.VisionParse(Tst, NmD, Grd, note)
                        ' Empty NmD or Grd values print as N/A.
                        If NmD.Length = 0 Then NmD = "N/A"
                        If Grd.Length = 0 Then Grd = "N/A"
                        Tst = drStr(dr, "Screening_Measure").Replace("+", "").Trim.ToUpper
                        ' A measure of "FAR+" prints as "F-" then Grd, ":" and NmD; any measure
                        ' not ending in NEAR or FAR prints as Color with the note dropped.
                        If Tst.EndsWith("NEAR") Then
                            Tst = "N-" & Grd & ":" & NmD
                        ElseIf Tst.EndsWith("FAR") Then
                            Tst = "F-" & Grd & ":" & NmD
                        Else    'color
                            Tst = "Color" : note = ""
                        End If
                        If note.Trim.Length > 0 Then Tst &= ":" & note
                    Case "SPINAL"
                        ' When the value is empty, the Result column is used instead.
                        If Tst.Trim.Length = 0 Then Tst = drStr(dr, "Result").Trim
                        ' For example, an empty value with a Result of Normal prints "Normal
                        ' Spinal".
                        Tst = Tst & " Spinal"
                    Case "HT/WT"
                        hgt = 0 : wgt = 0
                        Share_Rpts.HtWtParse(Tst, hgt, wgt)
                        ' The height flag is iLevel \ 3 and the weight flag iLevel Mod 3; a missing
                        ' birth date gives age 0.
                        iLevel = Share_Rpts.Is_Abnormal_Screening("Ht/Wt", Tst, drStr(dr, "Gender"), If(dob > #1/3/1900#, Calc_Age(dob, drDat(dr, "Screening_Date")), 0))
                        ' The trailing period is dropped so " lbs." is not printed after another
                        ' period.
                        If Tst.EndsWith(".") Then Tst = Tst.Substring(0, Tst.Length - 1)
                        ' The height mark goes after the ":" and the weight mark at the end. For
                        ' example, "48:60" with iLevel 7 gives 48"+ because 7 is at least 6, and 7
                        ' Mod 3 is 1, so the weight becomes 60-. The result is 48"+, 60- lbs. When
                        ' there is no height, ":60" prints as 0", 60 lbs.
                        If hgt = 0 Then 'no height info
                            Tst = Tst.Replace(":", "0"", ")
                        ElseIf iLevel >= 6 Then
                            Tst = Tst.Replace(":", """+, ")
                        ElseIf iLevel >= 3 Then
                            Tst = Tst.Replace(":", """-, ")
                        Else
                            Tst = Tst.Replace(":", """, ")
                        End If
                        If wgt = 0 Then  'no weight info
                            Tst &= "0"
                        ElseIf iLevel Mod 3 = 1 Then
                            Tst &= "-"
                        ElseIf iLevel Mod 3 = 2 Then
                            Tst &= "+"
                        End If
                        Tst &= " lbs."
                    Case "HEARING"
                        Tst = "Hearing: " & drStr(dr, "Result").Trim
                        ' For example, a Result of Fail with a measure of "40+" prints "Hearing:
                        ' Fail (40db)".
                        Grd = drStr(dr, "Screening_Measure").Replace("+", "")
                        ' The decibel level shows only when the measure parses to a positive
                        ' number; text or 0 is left out.
                        If ParseInt(Grd, 0) > 0 Then Tst &= " (" & Grd & "db)"

                    Case "Drug"
                        Tst = "Drug: " & Tst
                    Case Else                   'V1.9.5 'V2.0.0 Update all reports with new speech screen layout
                        ' Other types show the raw Screening_Type text and the Result, and ignore
                        ' Screening_Value. For example, "Speech: Pass".
                        Tst = drStr(dr, "Screening_Type") & ": " & drStr(dr, "Result").Trim
                End Select
                If subrptno = 5 Then
                    'V2.0.4 - Add 'under care when needed'
                    NmD = drStr(dr, "Under_Care").Trim
                    If NmD.Length > 0 Then
                        ' The compare ignores case; the stored text gets its final "m" back.
                        If String.Compare(NmD, "Ref. Not Exa", True) = 0 Then NmD &= "m"
                        Tst &= " (" & NmD & ")"
                    End If
                End If
                txt_Measure.Text = Tst
                ' The teacher name is built with Bld_Name from the same three kinds of parts as
                ' the student name.
                Grd = drStr(dr, "TLast_Name").Trim
                Tst = drStr(dr, "TFirst_Name").Trim
                NmD = drStr(dr, "TMiddle_Initial").Trim
                Tst = Bld_Name(Grd, Tst, NmD)
                ' After the teacher cell is filled, the review table is updated once for this
                ' printed row, using its student key and School_No.
                txt_TeacherName.Text = Tst

                ' V2.1.0 - Add review table update process
                Share_Rpts.Update_RevTbl(studentkey, ReportData.ReviewType, drShrt(dr, "School_No"), ReportData)
            End If

        Catch ex As Exception
            ' ReportData.UserCancelled is passed along with the exception and the source tag.
            Err_Hndler(ex, ReportData.UserCancelled, "RptScrnRefer:Format")
        End Try
    End Sub

End Class
