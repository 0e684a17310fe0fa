Option Compare Text
#Region " Option Definitions "
Option Explicit On
Option Strict On
#End Region

Imports DDCssLib
Imports GrapeCity.ActiveReports.SectionReportModel
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptImmNotice
    Inherits NABaseRpt

    Private ARcomponents As System.ComponentModel.IContainer

    Private asofDate As Date = Date.Today  ' Date report is run as of.
    ''' <summary>
    ''' Holds the Student_Key of each student already formatted in the current run. It is created in
    ''' ReportStart, so Detail_Format relies on ReportStart having run first.
    ''' </summary>
    Private unqs As List(Of Integer)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Releases ARcomponents only when called with disposing True and the container exists, then
    ''' lets the base report dispose its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImmNotice))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.SubImmNotc = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.ImmunzDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.PageBreak1 = New GrapeCity.ActiveReports.SectionReportModel.PageBreak()
        Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudID = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudName = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Teacher = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Grade = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_DOB = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudID1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudName1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Teacher1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Grade1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_DOB1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudID1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudName1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Teacher1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7812501!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.SubImmNotc, Me.ImmunzDtl, Me.PageBreak1, Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_StudID, Me.lbl_StudName, Me.lbl_Dtl3, Me.lbl_Teacher, Me.lbl_Dtl11, Me.lbl_Grade, Me.lbl_Dtl12, Me.lbl_DOB, Me.Label1, Me.Label2, Me.lbl_StudID1, Me.lbl_StudName1, Me.Label5, Me.lbl_Teacher1, Me.Label7, Me.lbl_Grade1, Me.Label9, Me.lbl_DOB1, Me.Label3, Me.Label4})
        Me.Detail.Height = 2.979167!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'SubImmNotc
        '
        Me.SubImmNotc.Border.BottomColor = System.Drawing.Color.Black
        Me.SubImmNotc.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubImmNotc.Border.LeftColor = System.Drawing.Color.Black
        Me.SubImmNotc.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubImmNotc.Border.RightColor = System.Drawing.Color.Black
        Me.SubImmNotc.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubImmNotc.Border.TopColor = System.Drawing.Color.Black
        Me.SubImmNotc.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SubImmNotc.CloseBorder = False
        Me.SubImmNotc.Height = 0.6875!
        Me.SubImmNotc.Left = 0.0625!
        Me.SubImmNotc.Name = "SubImmNotc"
        Me.SubImmNotc.Report = Nothing
        Me.SubImmNotc.ReportName = "SubImm"
        Me.SubImmNotc.Top = 1.1875!
        Me.SubImmNotc.Width = 7.375!
        '
        'ImmunzDtl
        '
        Me.ImmunzDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.ImmunzDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.ImmunzDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.ImmunzDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.ImmunzDtl.Border.RightColor = System.Drawing.Color.Black
        Me.ImmunzDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.ImmunzDtl.Border.TopColor = System.Drawing.Color.Black
        Me.ImmunzDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.ImmunzDtl.CloseBorder = False
        Me.ImmunzDtl.Height = 0.1875!
        Me.ImmunzDtl.Left = 0!
        Me.ImmunzDtl.Name = "ImmunzDtl"
        Me.ImmunzDtl.Report = Nothing
        Me.ImmunzDtl.Top = 2.75!
        Me.ImmunzDtl.Width = 7.5!
        '
        'PageBreak1
        '
        Me.PageBreak1.Border.BottomColor = System.Drawing.Color.Black
        Me.PageBreak1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.PageBreak1.Border.LeftColor = System.Drawing.Color.Black
        Me.PageBreak1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.PageBreak1.Border.RightColor = System.Drawing.Color.Black
        Me.PageBreak1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.PageBreak1.Border.TopColor = System.Drawing.Color.Black
        Me.PageBreak1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.PageBreak1.Height = 0.0625!
        Me.PageBreak1.Left = 0!
        Me.PageBreak1.Name = "PageBreak1"
        Me.PageBreak1.Size = New System.Drawing.SizeF(6.5!, 0.0625!)
        Me.PageBreak1.Top = 1.88!
        Me.PageBreak1.Width = 6.5!
        '
        'lbl_Dtl1
        '
        Me.lbl_Dtl1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl1.Height = 0.1875!
        Me.lbl_Dtl1.HyperLink = Nothing
        Me.lbl_Dtl1.Left = 4.75!
        Me.lbl_Dtl1.MultiLine = False
        Me.lbl_Dtl1.Name = "lbl_Dtl1"
        Me.lbl_Dtl1.Style = "text-align: right; "
        Me.lbl_Dtl1.Text = "Student ID:"
        Me.lbl_Dtl1.Top = 0.0625!
        Me.lbl_Dtl1.Width = 0.8125!
        '
        'lbl_Dtl2
        '
        Me.lbl_Dtl2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl2.Height = 0.1875!
        Me.lbl_Dtl2.HyperLink = Nothing
        Me.lbl_Dtl2.Left = 0.4375!
        Me.lbl_Dtl2.MultiLine = False
        Me.lbl_Dtl2.Name = "lbl_Dtl2"
        Me.lbl_Dtl2.Style = "text-align: right; "
        Me.lbl_Dtl2.Text = "Name:"
        Me.lbl_Dtl2.Top = 0.0625!
        Me.lbl_Dtl2.Width = 0.8125!
        '
        'lbl_StudID
        '
        Me.lbl_StudID.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_StudID.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudID.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_StudID.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudID.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_StudID.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudID.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_StudID.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudID.DataField = "Student_ID"
        Me.lbl_StudID.Height = 0.1875!
        Me.lbl_StudID.HyperLink = Nothing
        Me.lbl_StudID.Left = 5.625!
        Me.lbl_StudID.MultiLine = False
        Me.lbl_StudID.Name = "lbl_StudID"
        Me.lbl_StudID.Style = "text-decoration: underline; "
        Me.lbl_StudID.Text = Nothing
        Me.lbl_StudID.Top = 0.0625!
        Me.lbl_StudID.Width = 1.125!
        '
        'lbl_StudName
        '
        Me.lbl_StudName.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_StudName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudName.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_StudName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudName.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_StudName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudName.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_StudName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudName.DataField = "Student_Key"
        Me.lbl_StudName.Height = 0.1875!
        Me.lbl_StudName.HyperLink = Nothing
        Me.lbl_StudName.Left = 1.3125!
        Me.lbl_StudName.MultiLine = False
        Me.lbl_StudName.Name = "lbl_StudName"
        Me.lbl_StudName.Style = "text-decoration: underline; font-weight: bold; "
        Me.lbl_StudName.Text = Nothing
        Me.lbl_StudName.Top = 0.0625!
        Me.lbl_StudName.Width = 3.1875!
        '
        'lbl_Dtl3
        '
        Me.lbl_Dtl3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl3.Height = 0.1875!
        Me.lbl_Dtl3.HyperLink = Nothing
        Me.lbl_Dtl3.Left = 4.75!
        Me.lbl_Dtl3.MultiLine = False
        Me.lbl_Dtl3.Name = "lbl_Dtl3"
        Me.lbl_Dtl3.Style = "text-align: right; "
        Me.lbl_Dtl3.Text = "Teacher:"
        Me.lbl_Dtl3.Top = 0.625!
        Me.lbl_Dtl3.Width = 0.8125!
        '
        'lbl_Teacher
        '
        Me.lbl_Teacher.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Teacher.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Teacher.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Teacher.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Teacher.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Teacher.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Teacher.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Teacher.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Teacher.DataField = "Teacher_Key"
        Me.lbl_Teacher.Height = 0.1875!
        Me.lbl_Teacher.HyperLink = Nothing
        Me.lbl_Teacher.Left = 5.625!
        Me.lbl_Teacher.MultiLine = False
        Me.lbl_Teacher.Name = "lbl_Teacher"
        Me.lbl_Teacher.Style = "text-decoration: underline; "
        Me.lbl_Teacher.Text = Nothing
        Me.lbl_Teacher.Top = 0.625!
        Me.lbl_Teacher.Width = 1.8125!
        '
        'lbl_Dtl11
        '
        Me.lbl_Dtl11.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl11.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl11.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl11.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl11.Height = 0.1875!
        Me.lbl_Dtl11.HyperLink = Nothing
        Me.lbl_Dtl11.Left = 4.75!
        Me.lbl_Dtl11.MultiLine = False
        Me.lbl_Dtl11.Name = "lbl_Dtl11"
        Me.lbl_Dtl11.Style = "text-align: right; "
        Me.lbl_Dtl11.Text = "Grade:"
        Me.lbl_Dtl11.Top = 0.4375!
        Me.lbl_Dtl11.Width = 0.8125!
        '
        'lbl_Grade
        '
        Me.lbl_Grade.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Grade.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Grade.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Grade.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Grade.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Grade.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Grade.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Grade.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Grade.DataField = "Yr_Started_K"
        Me.lbl_Grade.Height = 0.1875!
        Me.lbl_Grade.HyperLink = Nothing
        Me.lbl_Grade.Left = 5.625!
        Me.lbl_Grade.MultiLine = False
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "text-decoration: underline; "
        Me.lbl_Grade.Text = Nothing
        Me.lbl_Grade.Top = 0.4375!
        Me.lbl_Grade.Width = 0.5!
        '
        'lbl_Dtl12
        '
        Me.lbl_Dtl12.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl12.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl12.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl12.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl12.Height = 0.1875!
        Me.lbl_Dtl12.HyperLink = Nothing
        Me.lbl_Dtl12.Left = 4.625!
        Me.lbl_Dtl12.MultiLine = False
        Me.lbl_Dtl12.Name = "lbl_Dtl12"
        Me.lbl_Dtl12.Style = "text-align: right; "
        Me.lbl_Dtl12.Text = "Date of Birth:"
        Me.lbl_Dtl12.Top = 0.25!
        Me.lbl_Dtl12.Width = 0.9375!
        '
        'lbl_DOB
        '
        Me.lbl_DOB.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_DOB.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_DOB.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_DOB.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_DOB.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_DOB.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_DOB.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_DOB.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_DOB.DataField = "Date_of_Birth"
        Me.lbl_DOB.Height = 0.1875!
        Me.lbl_DOB.HyperLink = Nothing
        Me.lbl_DOB.Left = 5.625!
        Me.lbl_DOB.MultiLine = False
        Me.lbl_DOB.Name = "lbl_DOB"
        Me.lbl_DOB.Style = "text-decoration: underline; "
        Me.lbl_DOB.Text = Nothing
        Me.lbl_DOB.Top = 0.25!
        Me.lbl_DOB.Width = 1.125!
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
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.125!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: right; "
        Me.Label1.Text = "Student ID:"
        Me.Label1.Top = 2.125!
        Me.Label1.Width = 0.8125!
        '
        'Label2
        '
        Me.Label2.Border.BottomColor = System.Drawing.Color.Black
        Me.Label2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.LeftColor = System.Drawing.Color.Black
        Me.Label2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.RightColor = System.Drawing.Color.Black
        Me.Label2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label2.Border.TopColor = System.Drawing.Color.Black
        Me.Label2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.125!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "text-align: right; "
        Me.Label2.Text = "Name:"
        Me.Label2.Top = 1.9375!
        Me.Label2.Width = 0.8125!
        '
        'lbl_StudID1
        '
        Me.lbl_StudID1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_StudID1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudID1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_StudID1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudID1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_StudID1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudID1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_StudID1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudID1.Height = 0.1875!
        Me.lbl_StudID1.HyperLink = Nothing
        Me.lbl_StudID1.Left = 1!
        Me.lbl_StudID1.MultiLine = False
        Me.lbl_StudID1.Name = "lbl_StudID1"
        Me.lbl_StudID1.Style = "text-decoration: underline; "
        Me.lbl_StudID1.Text = Nothing
        Me.lbl_StudID1.Top = 2.125!
        Me.lbl_StudID1.Width = 1.125!
        '
        'lbl_StudName1
        '
        Me.lbl_StudName1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_StudName1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudName1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_StudName1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudName1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_StudName1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudName1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_StudName1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_StudName1.Height = 0.1875!
        Me.lbl_StudName1.HyperLink = Nothing
        Me.lbl_StudName1.Left = 1!
        Me.lbl_StudName1.MultiLine = False
        Me.lbl_StudName1.Name = "lbl_StudName1"
        Me.lbl_StudName1.Style = "text-decoration: underline; font-weight: bold; "
        Me.lbl_StudName1.Text = Nothing
        Me.lbl_StudName1.Top = 1.9375!
        Me.lbl_StudName1.Width = 2.75!
        '
        'Label5
        '
        Me.Label5.Border.BottomColor = System.Drawing.Color.Black
        Me.Label5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.LeftColor = System.Drawing.Color.Black
        Me.Label5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.RightColor = System.Drawing.Color.Black
        Me.Label5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label5.Border.TopColor = System.Drawing.Color.Black
        Me.Label5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label5.Height = 0.1875!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 0.125!
        Me.Label5.MultiLine = False
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "text-align: right; "
        Me.Label5.Text = "Teacher:"
        Me.Label5.Top = 2.5!
        Me.Label5.Width = 0.8125!
        '
        'lbl_Teacher1
        '
        Me.lbl_Teacher1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Teacher1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Teacher1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Teacher1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Teacher1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Teacher1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Teacher1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Teacher1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Teacher1.Height = 0.1875!
        Me.lbl_Teacher1.HyperLink = Nothing
        Me.lbl_Teacher1.Left = 1!
        Me.lbl_Teacher1.MultiLine = False
        Me.lbl_Teacher1.Name = "lbl_Teacher1"
        Me.lbl_Teacher1.Style = "text-decoration: underline; "
        Me.lbl_Teacher1.Text = Nothing
        Me.lbl_Teacher1.Top = 2.5!
        Me.lbl_Teacher1.Width = 1.8125!
        '
        'Label7
        '
        Me.Label7.Border.BottomColor = System.Drawing.Color.Black
        Me.Label7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.LeftColor = System.Drawing.Color.Black
        Me.Label7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.RightColor = System.Drawing.Color.Black
        Me.Label7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label7.Border.TopColor = System.Drawing.Color.Black
        Me.Label7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label7.Height = 0.1875!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 0.125!
        Me.Label7.MultiLine = False
        Me.Label7.Name = "Label7"
        Me.Label7.Style = "text-align: right; "
        Me.Label7.Text = "Grade:"
        Me.Label7.Top = 2.3125!
        Me.Label7.Width = 0.8125!
        '
        'lbl_Grade1
        '
        Me.lbl_Grade1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Grade1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Grade1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Grade1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Grade1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Grade1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Grade1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Grade1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Grade1.Height = 0.1875!
        Me.lbl_Grade1.HyperLink = Nothing
        Me.lbl_Grade1.Left = 1!
        Me.lbl_Grade1.MultiLine = False
        Me.lbl_Grade1.Name = "lbl_Grade1"
        Me.lbl_Grade1.Style = "text-decoration: underline; "
        Me.lbl_Grade1.Text = Nothing
        Me.lbl_Grade1.Top = 2.3125!
        Me.lbl_Grade1.Width = 0.5!
        '
        'Label9
        '
        Me.Label9.Border.BottomColor = System.Drawing.Color.Black
        Me.Label9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.LeftColor = System.Drawing.Color.Black
        Me.Label9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.RightColor = System.Drawing.Color.Black
        Me.Label9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.TopColor = System.Drawing.Color.Black
        Me.Label9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Height = 0.1875!
        Me.Label9.HyperLink = Nothing
        Me.Label9.Left = 3.875!
        Me.Label9.MultiLine = False
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "text-align: right; "
        Me.Label9.Text = "Date of Birth:"
        Me.Label9.Top = 1.9375!
        Me.Label9.Width = 0.9375!
        '
        'lbl_DOB1
        '
        Me.lbl_DOB1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_DOB1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_DOB1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_DOB1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_DOB1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_DOB1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_DOB1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_DOB1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_DOB1.Height = 0.1875!
        Me.lbl_DOB1.HyperLink = Nothing
        Me.lbl_DOB1.Left = 4.875!
        Me.lbl_DOB1.MultiLine = False
        Me.lbl_DOB1.Name = "lbl_DOB1"
        Me.lbl_DOB1.Style = "text-decoration: underline; "
        Me.lbl_DOB1.Text = Nothing
        Me.lbl_DOB1.Top = 1.9375!
        Me.lbl_DOB1.Width = 1.125!
        '
        'Label3
        '
        Me.Label3.Border.BottomColor = System.Drawing.Color.Black
        Me.Label3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.LeftColor = System.Drawing.Color.Black
        Me.Label3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.RightColor = System.Drawing.Color.Black
        Me.Label3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label3.Border.TopColor = System.Drawing.Color.Black
        Me.Label3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0.125!
        Me.Label3.MultiLine = False
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "text-align: right; "
        Me.Label3.Text = "Parent/Guardian:"
        Me.Label3.Top = 0.375!
        Me.Label3.Width = 1.125!
        '
        'Label4
        '
        Me.Label4.Border.BottomColor = System.Drawing.Color.Black
        Me.Label4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.LeftColor = System.Drawing.Color.Black
        Me.Label4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.RightColor = System.Drawing.Color.Black
        Me.Label4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label4.Border.TopColor = System.Drawing.Color.Black
        Me.Label4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label4.Height = 0.75!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 1.3125!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "text-align: left; "
        Me.Label4.Text = ""
        Me.Label4.Top = 0.375!
        Me.Label4.Width = 2.75!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.3541667!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptImmNotice
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norm" &
            "al; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudID1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudName1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Teacher1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DOB1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' Receives a new RptSubImmNotice for each printed student in Detail_Format, and is reset to
    ''' Nothing when the key is not positive and at ReportEnd.
    ''' </summary>
    Friend WithEvents SubImmNotc As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents ImmunzDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    ''' <summary>
    ''' Sits at 1.88 inches, between the upper copy of the student fields with the notice subreport
    ''' and the lower copy with the immunization detail subreport, so each student's row spans two
    ''' pages.
    ''' </summary>
    Friend WithEvents PageBreak1 As GrapeCity.ActiveReports.SectionReportModel.PageBreak
    Friend WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudID As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudName As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Teacher As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Grade As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_DOB As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudID1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudName1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Teacher1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Grade1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_DOB1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label

    ''' <summary>
    ''' Read when Detail_Format builds both subreports. A value set here before the run is replaced
    ''' in ReportStart whenever NameAddr holds a date.
    ''' </summary>
    Public Property As_of_Date() As Date
        Get
            Return asofDate
        End Get
        Set(ByVal value As Date)
            asofDate = value
        End Set
    End Property

    ''' <summary>
    ''' Both subreport slots are cleared so the last student's subreports are not kept attached to
    ''' this report after the run.
    ''' </summary>
    Private Sub RptImmNotice_ReportEnd(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ReportEnd
        ' The subreport references are released once the run ends.
        SubImmNotc.Report = Nothing  ' Remove this reference.
        ImmunzDtl.Report = Nothing
    End Sub

    ''' <summary>
    ''' Runs once before any Detail_Format call and prepares the state that Detail_Format reads: the
    ''' as-of date and the list of printed students.
    ''' </summary>
    Private Sub RptImmNotice_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ReportStart

        ' NameAddr supplies the as-of date only when it holds a date. Otherwise Date.Today or the
        ' property value is kept.
        If ReportData.NameAddr.Trim.Length > 0 AndAlso IsDate(ReportData.NameAddr) Then
            asofDate = CType(ReportData.NameAddr, Date)
        End If

        If naTrace Then Put2File("RptImmNotice.ReportStart: SQL=" & ReportData.GetSQLStatement(1))

        ' The list is rebuilt on each run, so running the report again prints every student again.
        unqs = New List(Of Integer)

    End Sub

    ''' <summary>
    ''' Fills both copies of the student fields and attaches both subreports for one student per
    ''' printed section. Rows whose Student_Key has already been printed are skipped here.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        ' Static collections are created once and reused for each row. They are cleared before
        ' each lookup.
        Static stds As Students = Nothing
        Static tchrs As Teachers = Nothing

        Dim baseName As String = ""
        Dim str1 As String = ""
        Dim ext As String = ""

        Try
            If dr Is Nothing Then Exit Sub

            ' Every lookup below, the address and both subreport filters are keyed on this value.
            Dim st_key As Integer = drInt(dr, "Student_Key")
            If naTrace Then Put2File("RptImmNoticeFormat: Student_Key=" & st_key.ToString)

            ' A student already printed is skipped by fetching rows until a new Student_Key
            ' appears. If the data runs out first, the section is not printed, with no page
            ' break and no subreports, so nothing new is added for the repeat.
            If unqs.Contains(st_key) Then
                If naTrace Then Put2File("RptImmNoticeFormat: Already processed this student.")
                Do
                    ' Each call is meant to move dr to the next row. StopReading tells the loop
                    ' that no row is left.
                    NABaseRpt_FetchData(Me, New SectionReport.FetchEventArgs(False))
                    If Me.StopReading Then
                        Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                        Me.Detail.NewPage = NewPage.None
                        SubImmNotc.Report = Nothing
                        ImmunzDtl.Report = Nothing
                        Exit Sub
                    End If
                    st_key = drInt(dr, "Student_Key")
                Loop While unqs.Contains(st_key)
            End If

            If naTrace Then Put2File("RptImmNoticeFormat: Process this student.")
            ' The key is recorded before the student is formatted, so each student prints once per
            ' run even if a later step fails.
            unqs.Add(st_key)

            ' This counts distinct students only, not data rows.
            CurrentRecord += 1

            ' The two collections are built on the first formatted row only. Later rows reuse
            ' them.
            If stds Is Nothing Then
                stds = New Students
                tchrs = New Teachers
            End If

            ' Clearing first means stds(0) can only be this student's record or the blank one
            ' added below.
            stds.Clear()
            ' A zero key or a failed lookup adds a blank Student, so stds(0) below always exists
            ' and the fields print empty.
            If st_key = 0 Then
                stds.Add(New Student)
            ElseIf stds.Get_Students(st_key) <= 0 Then
                stds.Add(New Student)
            End If
            Dim std As Student = stds(0)

            str1 = std.Student_ID
            ' A non-empty ID is padded with one space on each side so the underline extends past
            ' the text.
            If str1.Length > 0 Then
                str1 = " " & str1 & " "
            Else
                ' Twenty spaces keep the underline visible when there is no ID.
                str1 = New String(" "c, 20)
            End If
            lbl_StudID.Text = str1
            lbl_StudID1.Text = str1

            Dim dt As Date = std.Date_of_Birth
            ' Birth dates before 1900 are treated as unset and print blank.
            If dt < #1/1/1900# Then
                str1 = ""
            Else
                ' For example, March 5, 2009 prints as "3/05/09".
                str1 = dt.ToString("M/dd/yy")
            End If
            lbl_DOB.Text = str1
            lbl_DOB1.Text = str1

            str1 = std.FullName(False)
            lbl_StudName.Text = " " & str1 & " "
            lbl_StudName1.Text = " " & str1 & " "

            ' If Yr_Started_K is not numeric, its raw text is printed unchanged.
            str1 = std.Yr_Started_K.ToString
            ' Only a numeric Yr_Started_K is turned into a grade.
            If str1.Length > 0 AndAlso IsNumeric(str1) Then str1 = Convert_Grade(Calc_Grade(CShort(str1)))
            lbl_Grade.Text = " " & str1 & " "
            lbl_Grade1.Text = " " & str1 & " "

            ' An empty key leaves the text empty and -1 prints blank. If a numeric key's lookup
            ' returns zero or fewer teachers, the key itself is printed, so key 42 with no match
            ' prints " 42 ".
            str1 = std.Teacher_Key.ToString
            If str1.Length = 0 Then
            ElseIf str1 = "-1" Then
                str1 = ""
            ElseIf IsNumeric(str1) Then
                tchrs.Clear()
                If tchrs.Get_Teacher(ParseInt(str1, -1)) > 0 Then str1 = tchrs(0).FullName(False)
            End If
            lbl_Teacher.Text = " " & str1 & " "
            lbl_Teacher1.Text = " " & str1 & " "

            ' Fills the multi-line address block next to the Parent/Guardian caption from the key,
            ' including a zero key.
            Label4.Text = Get_Student_Address(st_key)

            ' Pass the Student_Key to all subreports.
            If st_key > 0 Then
                ' For key 1234 this gives "Student_Key = 1234". The notice subreport's filter then
                ' becomes "Student_Key = 1234 And Notice_No = 2" when the row's Notice_No is 2.
                str1 = "Student_Key = " & st_key.ToString

                Dim rpt1 As New RptSubImmNotice
                rpt1.ReportData = ReportData
                rpt1.As_of_Date = asofDate
                ' The notice subreport is filtered by both the student and this row's Notice_No.
                SQL_Stmt_Set(rpt1.ReportData, str1 & " And Notice_No = " & drShrt(dr, "Notice_No").ToString)
                SubImmNotc.Report = rpt1

                ' The immunization detail subreport gets its filter through Tag rather than
                ' through SQL_Stmt_Set.
                Dim rpt2 As New RptImmunzDtl
                rpt2.ReportData = ReportData
                ' The file-name change applies only when the output goes to a file. Other
                ' destinations keep the name unchanged.
                If rpt2.ReportData.Destination = INAReport.INADestination.File Then
                    Split_FnExt(rpt2.ReportData.FileName, baseName, ext)
                    ' The check keeps "_Imms" from being added twice. For example, a base name of
                    ' "notices" with ext "pdf" becomes "notices_Imms.pdf".
                    If Not baseName.EndsWith("_Imms") Then
                        rpt2.ReportData.FileName = baseName & "_Imms." & ext
                    End If
                End If
                rpt2.As_of_Date = asofDate
                rpt2.Tag = str1
                ImmunzDtl.Report = rpt2
            Else
                ' Clearing both slots stops a previous student's subreports from printing under a
                ' row whose key is zero or negative.
                SubImmNotc.Report = Nothing
                ImmunzDtl.Report = Nothing
            End If

        Catch ex As Exception
            If naTrace Then Put2File("RptImmNoticeFormat: Error - " & ex.Message)
            ' The error is handed to Err_Hndler together with the user-cancel flag. The student
            ' was already added to unqs before the failure, so a later row with the same key is
            ' still skipped.
            Err_Hndler(ex, ReportData.UserCancelled, "RpImmNotice:Detail")
        End Try
    End Sub

End Class
