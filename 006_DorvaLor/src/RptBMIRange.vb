Option Compare Text

Imports NAV4_DBAcc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class RptBMIRange
    Inherits NABaseRpt

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' Releases the designer component container only on an explicit dispose, when disposing is
    ''' true, and always passes the call on to the base report so its own resources are freed as
    ''' well.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then ARcomponents.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'Required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptBMIRange))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Name = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Age = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ScrnDate = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Ht = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Wt = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BMI = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Disposition = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ScrnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Disposition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr4, Me.lbl_Hdr6, Me.lbl_Hdr3, Me.lbl_Hdr5, Me.lbl_Hdr7, Me.lbl_Hdr8, Me.lbl_Hdr9, Me.Line1})
        Me.PageHeader.Height = 1.1875!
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
        Me.lbl_Hdr1.Height = 0.375!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 1.875!
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr1.Text = "Grade"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 0.5625!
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
        Me.lbl_Hdr2.Height = 0.375!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 0.0625!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "vertical-align: bottom; "
        Me.lbl_Hdr2.Text = "  Name"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 1.75!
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
        Me.lbl_Hdr4.Height = 0.375!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 2.5!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "vertical-align: bottom; "
        Me.lbl_Hdr4.Text = "M/F"
        Me.lbl_Hdr4.Top = 0.8125!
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
        Me.lbl_Hdr6.Height = 0.375!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 2.875!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr6.Text = "Age (yr/mo)"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.6875!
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
        Me.lbl_Hdr3.Height = 0.375!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 3.625!
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr3.Text = "Screening Date   "
        Me.lbl_Hdr3.Top = 0.8125!
        Me.lbl_Hdr3.Width = 0.8125!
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
        Me.lbl_Hdr5.Height = 0.375!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 4.5!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr5.Text = "Height (in.)"
        Me.lbl_Hdr5.Top = 0.8125!
        Me.lbl_Hdr5.Width = 0.5625!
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
        Me.lbl_Hdr7.Height = 0.375!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 5.125!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr7.Text = "Weight (lbs.)"
        Me.lbl_Hdr7.Top = 0.8125!
        Me.lbl_Hdr7.Width = 0.5625!
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Height = 0.375!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 5.75!
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr8.Text = "BMI(%)"
        Me.lbl_Hdr8.Top = 0.8125!
        Me.lbl_Hdr8.Width = 0.75!
        '
        'lbl_Hdr9
        '
        Me.lbl_Hdr9.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Height = 0.375!
        Me.lbl_Hdr9.HyperLink = Nothing
        Me.lbl_Hdr9.Left = 6.5625!
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr9.Text = "Disposition"
        Me.lbl_Hdr9.Top = 0.8125!
        Me.lbl_Hdr9.Width = 0.875!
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
        Me.Line1.Left = 0.4375!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.1875!
        Me.Line1.Width = 7.375!
        Me.Line1.X1 = 0.4375!
        Me.Line1.X2 = 7.8125!
        Me.Line1.Y1 = 1.1875!
        Me.Line1.Y2 = 1.1875!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Name, Me.txt_Gender, Me.txt_Age, Me.txt_ScrnDate, Me.txt_Ht, Me.txt_Wt, Me.txt_BMI, Me.txt_Disposition})
        Me.Detail.Height = 0.25!
        Me.Detail.KeepTogether = True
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
        Me.txt_Grade.Left = 1.875!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.5625!
        '
        'txt_Name
        '
        Me.txt_Name.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Name.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Name.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Name.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Name.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Height = 0.1875!
        Me.txt_Name.Left = 0.0625!
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Style = "ddo-char-set: 0; "
        Me.txt_Name.Text = Nothing
        Me.txt_Name.Top = 0.0625!
        Me.txt_Name.Width = 1.75!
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
        Me.txt_Gender.Left = 2.5!
        Me.txt_Gender.MultiLine = False
        Me.txt_Gender.Name = "txt_Gender"
        Me.txt_Gender.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_Gender.Text = Nothing
        Me.txt_Gender.Top = 0.0625!
        Me.txt_Gender.Width = 0.3125!
        '
        'txt_Age
        '
        Me.txt_Age.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Age.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Age.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Age.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Age.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Age.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Age.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Age.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Age.CanGrow = False
        Me.txt_Age.Height = 0.1875!
        Me.txt_Age.Left = 2.875!
        Me.txt_Age.MultiLine = False
        Me.txt_Age.Name = "txt_Age"
        Me.txt_Age.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_Age.Text = Nothing
        Me.txt_Age.Top = 0.0625!
        Me.txt_Age.Width = 0.6875!
        '
        'txt_ScrnDate
        '
        Me.txt_ScrnDate.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_ScrnDate.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrnDate.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_ScrnDate.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrnDate.Border.RightColor = System.Drawing.Color.Black
        Me.txt_ScrnDate.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrnDate.Border.TopColor = System.Drawing.Color.Black
        Me.txt_ScrnDate.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrnDate.CanGrow = False
        Me.txt_ScrnDate.Height = 0.1875!
        Me.txt_ScrnDate.Left = 3.625!
        Me.txt_ScrnDate.MultiLine = False
        Me.txt_ScrnDate.Name = "txt_ScrnDate"
        Me.txt_ScrnDate.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_ScrnDate.Text = Nothing
        Me.txt_ScrnDate.Top = 0.0625!
        Me.txt_ScrnDate.Width = 0.8125!
        '
        'txt_Ht
        '
        Me.txt_Ht.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Ht.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Ht.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Ht.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Ht.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Ht.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Ht.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Ht.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Ht.CanGrow = False
        Me.txt_Ht.Height = 0.1875!
        Me.txt_Ht.Left = 4.5!
        Me.txt_Ht.MultiLine = False
        Me.txt_Ht.Name = "txt_Ht"
        Me.txt_Ht.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_Ht.Text = Nothing
        Me.txt_Ht.Top = 0.0625!
        Me.txt_Ht.Width = 0.5625!
        '
        'txt_Wt
        '
        Me.txt_Wt.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Wt.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Wt.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Wt.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Wt.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Wt.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Wt.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Wt.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Wt.CanGrow = False
        Me.txt_Wt.Height = 0.1875!
        Me.txt_Wt.Left = 5.125!
        Me.txt_Wt.MultiLine = False
        Me.txt_Wt.Name = "txt_Wt"
        Me.txt_Wt.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_Wt.Text = Nothing
        Me.txt_Wt.Top = 0.0625!
        Me.txt_Wt.Width = 0.5625!
        '
        'txt_BMI
        '
        Me.txt_BMI.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_BMI.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BMI.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_BMI.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BMI.Border.RightColor = System.Drawing.Color.Black
        Me.txt_BMI.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BMI.Border.TopColor = System.Drawing.Color.Black
        Me.txt_BMI.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BMI.CanGrow = False
        Me.txt_BMI.Height = 0.1875!
        Me.txt_BMI.Left = 5.75!
        Me.txt_BMI.MultiLine = False
        Me.txt_BMI.Name = "txt_BMI"
        Me.txt_BMI.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_BMI.Text = Nothing
        Me.txt_BMI.Top = 0.0625!
        Me.txt_BMI.Width = 0.75!
        '
        'txt_Disposition
        '
        Me.txt_Disposition.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Disposition.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disposition.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Disposition.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disposition.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Disposition.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disposition.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Disposition.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disposition.Height = 0.1875!
        Me.txt_Disposition.Left = 6.5625!
        Me.txt_Disposition.Name = "txt_Disposition"
        Me.txt_Disposition.Style = "ddo-char-set: 0; "
        Me.txt_Disposition.Text = Nothing
        Me.txt_Disposition.Top = 0.0625!
        Me.txt_Disposition.Width = 0.875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.3125!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptBMIRange
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.8125!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
                    "ont-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ScrnDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Disposition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    ''' <summary>
    ''' Each header label shares its Left and Width with the detail text box under it, for example
    ''' lbl_Hdr1 and txt_Grade at 1.875 and 0.5625, so moving or resizing a column means changing
    ''' both controls.
    ''' </summary>
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Age As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_ScrnDate As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ht As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Wt As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BMI As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Disposition As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line

    '---------------------------------------------------------------------------------------------------------------------
    Dim subrptno As Integer
    ''' <summary>
    ''' The band is half-open, limLwr &lt;= percentile &lt; limUpr, and is tested against a
    ''' whole-number percentile, so an upper limit of 101 lets 100 through and 4.999 stops at 4.
    ''' </summary>
    Dim limLwr, limUpr As Double

    ''' <summary>
    ''' Created fresh in ReportStart and used by Detail_Format to turn a BMI into a percentile for
    ''' the student's sex and age.
    ''' </summary>
    Dim HWs As HtsWts

    ''' <summary>
    ''' Keys of student key plus screening date already seen in this run.
    ''' </summary>
    Dim unqs As List(Of String)
    ''' <summary>
    ''' Student keys already seen in this run, used to drop repeats in sub-report 25.
    ''' </summary>
    Dim unqsKys As List(Of Integer)
    '---------------------------------------------------------------------------------------------------------------------
    Private Sub RptBMIRange_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Sets up the per-run state: the duplicate lists and the percentile band read from the
        ' BMI_Range setting. The lists must be new for each run, or rows from an earlier run would
        ' be treated as repeats.
        subrptno = ReportData.SubReportNo

        unqs = New List(Of String)
        unqsKys = New List(Of Integer)

        HWs = New HtsWts

        Dim lev As String
        ' The setting defaults to "All" and is trimmed, then matched by its upper-cased prefix, so
        ' "85th or higher" and "85TH OR HIGHER" pick the same band.
        lev = DB_Access.Get_from_Lists(GetINISource("Global:BMI_Range"), "Global", "BMI_Range", "All").Trim
        If lev.ToUpper.StartsWith("ALL") Then
            limLwr = 0
            limUpr = 101
        ElseIf lev.ToUpper.StartsWith("LESS") Then
            limLwr = 0
            limUpr = 4.999
        ElseIf lev.ToUpper.StartsWith("5TH") Then
            limLwr = 5
            limUpr = 84.999
        ElseIf lev.ToUpper.StartsWith("85TH") Then
            ' "85TH" alone gives 85 to 94, and with "HIGHER" anywhere in the text it gives 85 to
            ' 100.
            If lev.ToUpper.Contains("HIGHER") Then
                limLwr = 85
                limUpr = 101
            Else
                limLwr = 85
                limUpr = 94.999
            End If
        ElseIf lev.ToUpper.StartsWith("95TH") Then
            limLwr = 95
            limUpr = 101
        ElseIf lev.ToUpper.StartsWith("0 ") Then
            limLwr = 0
            ' With whole-number percentiles these .001 limits make each band include its top
            ' value, for example "5+ " keeps 6 through 10 and "0 " keeps 0 through 5.
            limUpr = 5.001
        ElseIf lev.ToUpper.StartsWith("5+ ") Then
            limLwr = 5.001
            limUpr = 10.001
        ElseIf lev.ToUpper.StartsWith("10+ ") Then
            limLwr = 10.001
            limUpr = 25.001
        ElseIf lev.ToUpper.StartsWith("25+ ") Then
            limLwr = 25.001
            limUpr = 75.001
        ElseIf lev.ToUpper.StartsWith("75+ ") Then
            limLwr = 75.001
            limUpr = 90.001
        ElseIf lev.ToUpper.StartsWith("90+ ") Then
            limLwr = 90.001
            limUpr = 95.001
        ElseIf lev.ToUpper.StartsWith("95+") Then
            limLwr = 95.001
            ' If no prefix matches, both limits stay 0. No numeric percentile can pass, so only
            ' rows whose percentile is "?" print.
            limUpr = 101
        End If
    End Sub
    '---------------------------------------------------------------------------------------------------------------------
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Decides whether the current row prints. A row prints only if it is not a repeat, has M
        ' or F sex, a usable age, height and weight, and a percentile inside the band. Failing
        ' rows print nothing.
        Dim gndr As String = ""
        Dim ykey As String = ""
        Dim txt As String = ""
        Dim dsply As String = ""

        Dim skey As Integer
        Dim dob As Date

        Dim age As Integer
        Dim grd As Integer
        Dim sts As Boolean
        Dim indx, abn As Integer

        Dim wt, ht, bmi As Double
        Try
            ' With no current data row there is nothing to format.
            If dr Is Nothing Then Return

            skey = drInt(dr, "Student_Key")
            ' Sub-report 25 keeps only the first screening row seen for each student. Other
            ' sub-reports drop only repeats of the same student on the same date.
            If unqsKys.Contains(skey) AndAlso subrptno = 25 Then
                sts = False
            Else
                ' The key is recorded before any other check, so in sub-report 25 a student's
                ' first row blocks that student's later rows even if the first row is itself
                ' rejected.
                unqsKys.Add(skey)

                ' The date part is always six characters, e.g. student 1234 screened on a date
                ' formatting as 210503 gives "1234210503".
                ykey = skey.ToString & drDat(dr, "Screening_Date").ToString("yyMMdd")
                If unqs.Contains(ykey) Then
                    sts = False
                Else
                    ' As with the student list, the student-and-date key is recorded before the
                    ' sex, age and size checks, so a rejected row still blocks a later row with
                    ' the same key.
                    unqs.Add(ykey)

                    ' Option Compare Text already makes this match ignore case, so any value other
                    ' than M or F leaves gndr empty and the row is skipped.
                    Select Case drStr(dr, "Gender")
                        Case "M", "m"
                            gndr = "M"
                        Case "F", "f"
                            gndr = "F"
                        Case Else
                            gndr = ""
                    End Select
                    If gndr.Length = 0 Then
                        sts = False
                    Else
                        dob = drDat(dr, "Date_of_Birth")
                        ' Dates before 1900 count as missing. They give age 0, and the row is
                        ' skipped.
                        If dob < #1/1/1900# Then
                            age = 0
                        ElseIf drDat(dr, "Screening_Date") < #1/1/1900# Then
                            age = 0
                        Else
                            age = Calc_Age(dob, drDat(dr, "Screening_Date"))
                            ' Age is in months. Anything over 216 (18 years) is capped at 18 years
                            ' and keeps its month part, e.g. 230 becomes 216 + 2 = 218, shown as
                            ' 18y2m.
                            If age > 216 Then age = 216 + age Mod 12
                        End If
                        If age = 0 Then
                            sts = False
                        Else
                            ' ht and wt get their values only from this call, parsed from the
                            ' stored screening text.
                            HtWtParse(drStr(dr, "Screening_Value"), ht, wt)
                            ' Both values must exceed 24 before BMI is computed. Rows outside that
                            ' are skipped, never shown with a blank BMI.
                            If ht > 24 AndAlso wt > 24 Then
                                bmi = Calc_BMI(ht, wt)

                                ' Years and months go in separately, for example age 218 as 18 and
                                ' 2. The percentile text comes back in dsply.
                                HWs.InterpolateStats(gndr, age \ 12, age Mod 12, "B", bmi, ykey, dsply, txt)
                                ' The percent sign is stripped so the text can be parsed, for
                                ' example "42.3%" becomes "42.3" and then rounds up to 43.
                                dsply = dsply.Replace("%", "")
                                ' A percentile that cannot be computed always prints, whatever the
                                ' range, and shows as 0%.
                                If dsply = "?" Then
                                    sts = True
                                    indx = 0
                                Else
                                    ' The percentile is rounded up before the range test, so 4.2
                                    ' counts as 5. It then falls in the 5th-percentile band, not
                                    ' the lower one.
                                    indx = Math.Ceiling(ParseDbl(dsply))
                                    ' For example, with the "5TH" band of 5 to 84.999, a
                                    ' percentile of 84.2 rounds to 85 and is dropped.
                                    sts = (limLwr <= indx AndAlso indx < limUpr)
                                End If
                            Else
                                sts = False
                            End If
                        End If
                    End If
                End If
            End If

            If sts Then
                ' Printing the section, moving the layout down and advancing to the next record
                ' together place one line for this row. The skip branch below only advances, so
                ' skipped rows use no space.
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                ' CurrentRecord counts only the rows that print.
                CurrentRecord += 1

                txt_Gender.Text = gndr
                ' The month count is split for display, for example 218 prints as "18y2m".
                txt_Age.Text = (age \ 12).ToString & "y" & (age Mod 12).ToString & "m"

                ' The height flag is abn \ 3: 6 or more is high, 3 to 5 is low. The weight flag is
                ' abn Mod 3: 1 is low, 2 is high. For example, 7 marks height "+" and weight "-".
                abn = Is_Abnormal_Screening("Ht/Wt", drStr(dr, "Screening_Value"), gndr, age)
                ' The height prints with default number formatting, and a flag character is
                ' appended from the abn value.
                dsply = ht.ToString
                If abn >= 6 Then
                    dsply = dsply & "+"
                ElseIf abn >= 3 Then
                    dsply = dsply & "-"
                End If
                txt_Ht.Text = dsply

                dsply = wt.ToString
                If abn Mod 3 = 1 Then
                    dsply = dsply & "-"
                ElseIf abn Mod 3 = 2 Then
                    dsply = dsply & "+"
                End If
                txt_Wt.Text = dsply

                ' For example, a BMI of 21.456 at the 43rd percentile prints "21.5(43%)", and an
                ' unknown percentile prints "(0%)".
                txt_BMI.Text = bmi.ToString("##0.0") & "(" & indx.ToString & "%)"

                grd = drShrt(dr, "Yr_Started_K")
                ' Yr_Started_K of 0 means no known start year, so the grade is left blank.
                If grd = 0 Then
                    dsply = ""
                Else
                    ' The start year is turned into a grade number by Calc_Grade, and that number
                    ' into display text by Convert_Grade.
                    grd = Calc_Grade(grd)
                    dsply = Convert_Grade(grd)
                End If
                txt_Grade.Text = dsply

                ' ykey, dsply and txt are reused here as scratch for the last, first and middle
                ' name. Their earlier values are no longer needed at this point.
                ykey = drStr(dr, "Last_Name").Trim
                dsply = drStr(dr, "First_Name").Trim
                txt = drStr(dr, "Middle_Initial").Trim
                dsply = Bld_Name(ykey, dsply, txt)
                txt_Name.Text = dsply

                ' The parts are joined with "/" in the order Comp, Ref, then the Under_Care text,
                ' for example "Comp/Ref/Ref. Not Exam".
                dsply = ""
                If drBool(dr, "Completed") Then
                    If dsply.Length > 0 Then dsply = dsply & "/"
                    dsply = dsply & "Comp"
                End If
                If drBool(dr, "Referred") Then
                    If dsply.Length > 0 Then dsply = dsply & "/"
                    dsply = dsply & "Ref"
                End If
                If drStr(dr, "Under_Care").Trim.Length > 0 Then
                    If dsply.Length > 0 Then dsply = dsply & "/"
                    dsply = dsply & drStr(dr, "Under_Care").Trim
                    ' The stored value "Ref. Not Exa" is completed to print as "Ref. Not Exam".
                    If drStr(dr, "Under_Care").Trim = "Ref. Not Exa" Then dsply = dsply & "m"
                End If
                txt_Disposition.Text = dsply

                If (drDat(dr, "Screening_Date") < #1/1/1900#) Then
                    txt_ScrnDate.Text = ""
                Else
                    ' The date prints as two-digit month, day and year.
                    txt_ScrnDate.Text = drDat(dr, "Screening_Date").ToString("MM/dd/yy")
                End If

                ' Only printed rows are written to the review table.
                If sts Then Update_RevTbl(skey, ReportData.ReviewType, drShrt(dr, "School_No"), ReportData)
            Else
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
            End If

        Catch ex As Exception
            ' Any error while formatting a row goes to Err_Hndler with the user-cancel flag and a
            ' location label, and the rest of that row's formatting is abandoned.
            Err_Hndler(ex, ReportData.UserCancelled, "RptStudLst:Detail")
        End Try

    End Sub
End Class
