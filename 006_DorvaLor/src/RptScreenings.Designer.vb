<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptScreenings
    Inherits NABaseRpt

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

    'Required by the Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Designer
    'It can be modified using the Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptScreenings))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudID = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudName = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_DOB = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Gender = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.VisionDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.HearingDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.SpinalDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.HtWtDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Dtl6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Grade = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.AcanthosisDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.DentalDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.HeadLiceDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.BloodPressDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.DrugDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        DirectCast(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7604167!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_Dtl4, Me.lbl_Dtl5, Me.lbl_StudID, Me.lbl_StudName, Me.lbl_DOB, Me.lbl_Gender, Me.VisionDtl, Me.HearingDtl, Me.SpinalDtl, Me.HtWtDtl, Me.lbl_Dtl6, Me.lbl_Grade, Me.AcanthosisDtl, Me.DentalDtl, Me.HeadLiceDtl, Me.BloodPressDtl, Me.DrugDtl})
        Me.Detail.Height = 2.875001!
        Me.Detail.Name = "Detail"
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
        Me.lbl_Dtl1.Left = 0.0625!
        Me.lbl_Dtl1.MultiLine = False
        Me.lbl_Dtl1.Name = "lbl_Dtl1"
        Me.lbl_Dtl1.Style = "text-align: right; "
        Me.lbl_Dtl1.Text = "Student ID:"
        Me.lbl_Dtl1.Top = 0.3125!
        Me.lbl_Dtl1.Width = 1.125!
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
        Me.lbl_Dtl2.Left = 0.0625!
        Me.lbl_Dtl2.MultiLine = False
        Me.lbl_Dtl2.Name = "lbl_Dtl2"
        Me.lbl_Dtl2.Style = "text-align: right; "
        Me.lbl_Dtl2.Text = "Student Name:"
        Me.lbl_Dtl2.Top = 0.0625!
        Me.lbl_Dtl2.Width = 1.125!
        '
        'lbl_Dtl4
        '
        Me.lbl_Dtl4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl4.Height = 0.1875!
        Me.lbl_Dtl4.HyperLink = Nothing
        Me.lbl_Dtl4.Left = 4.5!
        Me.lbl_Dtl4.MultiLine = False
        Me.lbl_Dtl4.Name = "lbl_Dtl4"
        Me.lbl_Dtl4.Style = "text-align: right; "
        Me.lbl_Dtl4.Text = "Date of Birth:"
        Me.lbl_Dtl4.Top = 0.0625!
        Me.lbl_Dtl4.Width = 1.125!
        '
        'lbl_Dtl5
        '
        Me.lbl_Dtl5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl5.Height = 0.1875!
        Me.lbl_Dtl5.HyperLink = Nothing
        Me.lbl_Dtl5.Left = 4.5!
        Me.lbl_Dtl5.MultiLine = False
        Me.lbl_Dtl5.Name = "lbl_Dtl5"
        Me.lbl_Dtl5.Style = "text-align: right; "
        Me.lbl_Dtl5.Text = "Gender:"
        Me.lbl_Dtl5.Top = 0.3125!
        Me.lbl_Dtl5.Width = 1.125!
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
        Me.lbl_StudID.Height = 0.1875!
        Me.lbl_StudID.HyperLink = Nothing
        Me.lbl_StudID.Left = 1.25!
        Me.lbl_StudID.MultiLine = False
        Me.lbl_StudID.Name = "lbl_StudID"
        Me.lbl_StudID.Style = "text-decoration: underline; "
        Me.lbl_StudID.Text = Nothing
        Me.lbl_StudID.Top = 0.3125!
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
        Me.lbl_StudName.Height = 0.1875!
        Me.lbl_StudName.HyperLink = Nothing
        Me.lbl_StudName.Left = 1.25!
        Me.lbl_StudName.Name = "lbl_StudName"
        Me.lbl_StudName.Style = "text-decoration: underline; font-weight: bold; "
        Me.lbl_StudName.Text = Nothing
        Me.lbl_StudName.Top = 0.0625!
        Me.lbl_StudName.Width = 2.75!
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
        Me.lbl_DOB.Height = 0.1875!
        Me.lbl_DOB.HyperLink = Nothing
        Me.lbl_DOB.Left = 5.6875!
        Me.lbl_DOB.MultiLine = False
        Me.lbl_DOB.Name = "lbl_DOB"
        Me.lbl_DOB.Style = "text-decoration: underline; "
        Me.lbl_DOB.Text = Nothing
        Me.lbl_DOB.Top = 0.0625!
        Me.lbl_DOB.Width = 0.75!
        '
        'lbl_Gender
        '
        Me.lbl_Gender.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Gender.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Gender.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Gender.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Gender.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Gender.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Gender.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Gender.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Gender.Height = 0.1875!
        Me.lbl_Gender.HyperLink = Nothing
        Me.lbl_Gender.Left = 5.6875!
        Me.lbl_Gender.MultiLine = False
        Me.lbl_Gender.Name = "lbl_Gender"
        Me.lbl_Gender.Style = "text-decoration: underline; "
        Me.lbl_Gender.Text = Nothing
        Me.lbl_Gender.Top = 0.3125!
        Me.lbl_Gender.Width = 0.75!
        '
        'VisionDtl
        '
        Me.VisionDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.VisionDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.VisionDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.VisionDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.VisionDtl.Border.RightColor = System.Drawing.Color.Black
        Me.VisionDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.VisionDtl.Border.TopColor = System.Drawing.Color.Black
        Me.VisionDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.VisionDtl.CloseBorder = False
        Me.VisionDtl.Height = 0.188!
        Me.VisionDtl.Left = 0.0!
        Me.VisionDtl.Name = "VisionDtl"
        Me.VisionDtl.Report = Nothing
        Me.VisionDtl.Top = 0.625!
        Me.VisionDtl.Width = 7.5!
        '
        'HearingDtl
        '
        Me.HearingDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.HearingDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HearingDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.HearingDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HearingDtl.Border.RightColor = System.Drawing.Color.Black
        Me.HearingDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HearingDtl.Border.TopColor = System.Drawing.Color.Black
        Me.HearingDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HearingDtl.CloseBorder = False
        Me.HearingDtl.Height = 0.1875!
        Me.HearingDtl.Left = 0.125!
        Me.HearingDtl.Name = "HearingDtl"
        Me.HearingDtl.Report = Nothing
        Me.HearingDtl.Top = 0.875!
        Me.HearingDtl.Width = 7.3125!
        '
        'SpinalDtl
        '
        Me.SpinalDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.SpinalDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SpinalDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.SpinalDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SpinalDtl.Border.RightColor = System.Drawing.Color.Black
        Me.SpinalDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SpinalDtl.Border.TopColor = System.Drawing.Color.Black
        Me.SpinalDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.SpinalDtl.CloseBorder = False
        Me.SpinalDtl.Height = 0.1875!
        Me.SpinalDtl.Left = 0.125!
        Me.SpinalDtl.Name = "SpinalDtl"
        Me.SpinalDtl.Report = Nothing
        Me.SpinalDtl.Top = 1.375!
        Me.SpinalDtl.Width = 7.3125!
        '
        'HtWtDtl
        '
        Me.HtWtDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.HtWtDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HtWtDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.HtWtDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HtWtDtl.Border.RightColor = System.Drawing.Color.Black
        Me.HtWtDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HtWtDtl.Border.TopColor = System.Drawing.Color.Black
        Me.HtWtDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HtWtDtl.CloseBorder = False
        Me.HtWtDtl.Height = 0.1875!
        Me.HtWtDtl.Left = 0.125!
        Me.HtWtDtl.Name = "HtWtDtl"
        Me.HtWtDtl.Report = Nothing
        Me.HtWtDtl.Top = 1.125!
        Me.HtWtDtl.Width = 7.3125!
        '
        'lbl_Dtl6
        '
        Me.lbl_Dtl6.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl6.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl6.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl6.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl6.Height = 0.1875!
        Me.lbl_Dtl6.HyperLink = Nothing
        Me.lbl_Dtl6.Left = 2.6875!
        Me.lbl_Dtl6.MultiLine = False
        Me.lbl_Dtl6.Name = "lbl_Dtl6"
        Me.lbl_Dtl6.Style = "text-align: right; "
        Me.lbl_Dtl6.Text = "Grade:"
        Me.lbl_Dtl6.Top = 0.3125!
        Me.lbl_Dtl6.Width = 0.75!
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
        Me.lbl_Grade.Height = 0.1875!
        Me.lbl_Grade.HyperLink = Nothing
        Me.lbl_Grade.Left = 3.5!
        Me.lbl_Grade.MultiLine = False
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "text-decoration: underline; "
        Me.lbl_Grade.Text = Nothing
        Me.lbl_Grade.Top = 0.3125!
        Me.lbl_Grade.Width = 0.5!
        '
        'AcanthosisDtl
        '
        Me.AcanthosisDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.AcanthosisDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AcanthosisDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.AcanthosisDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AcanthosisDtl.Border.RightColor = System.Drawing.Color.Black
        Me.AcanthosisDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AcanthosisDtl.Border.TopColor = System.Drawing.Color.Black
        Me.AcanthosisDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AcanthosisDtl.CloseBorder = False
        Me.AcanthosisDtl.Height = 0.1875!
        Me.AcanthosisDtl.Left = 0.125!
        Me.AcanthosisDtl.Name = "AcanthosisDtl"
        Me.AcanthosisDtl.Report = Nothing
        Me.AcanthosisDtl.Top = 1.625!
        Me.AcanthosisDtl.Width = 7.3125!
        '
        'DentalDtl
        '
        Me.DentalDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.DentalDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.DentalDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.DentalDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.DentalDtl.Border.RightColor = System.Drawing.Color.Black
        Me.DentalDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.DentalDtl.Border.TopColor = System.Drawing.Color.Black
        Me.DentalDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.DentalDtl.CloseBorder = False
        Me.DentalDtl.Height = 0.1875!
        Me.DentalDtl.Left = 0.125!
        Me.DentalDtl.Name = "DentalDtl"
        Me.DentalDtl.Report = Nothing
        Me.DentalDtl.Top = 1.875!
        Me.DentalDtl.Width = 7.3125!
        '
        'HeadLiceDtl
        '
        Me.HeadLiceDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.HeadLiceDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HeadLiceDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.HeadLiceDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HeadLiceDtl.Border.RightColor = System.Drawing.Color.Black
        Me.HeadLiceDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HeadLiceDtl.Border.TopColor = System.Drawing.Color.Black
        Me.HeadLiceDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.HeadLiceDtl.CloseBorder = False
        Me.HeadLiceDtl.Height = 0.1875!
        Me.HeadLiceDtl.Left = 0.125!
        Me.HeadLiceDtl.Name = "HeadLiceDtl"
        Me.HeadLiceDtl.Report = Nothing
        Me.HeadLiceDtl.Top = 2.125!
        Me.HeadLiceDtl.Width = 7.3125!
        '
        'BloodPressDtl
        '
        Me.BloodPressDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.BloodPressDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.BloodPressDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.BloodPressDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.BloodPressDtl.Border.RightColor = System.Drawing.Color.Black
        Me.BloodPressDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.BloodPressDtl.Border.TopColor = System.Drawing.Color.Black
        Me.BloodPressDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.BloodPressDtl.CloseBorder = False
        Me.BloodPressDtl.Height = 0.1875!
        Me.BloodPressDtl.Left = 0.125!
        Me.BloodPressDtl.Name = "BloodPressDtl"
        Me.BloodPressDtl.Report = Nothing
        Me.BloodPressDtl.Top = 2.375!
        Me.BloodPressDtl.Width = 7.3125!
        '
        'DrugDtl
        '
        Me.DrugDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.DrugDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.DrugDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.DrugDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.DrugDtl.Border.RightColor = System.Drawing.Color.Black
        Me.DrugDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.DrugDtl.Border.TopColor = System.Drawing.Color.Black
        Me.DrugDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.DrugDtl.CloseBorder = False
        Me.DrugDtl.Height = 0.1875!
        Me.DrugDtl.Left = 0.125!
        Me.DrugDtl.Name = "DrugDtl"
        Me.DrugDtl.Report = Nothing
        Me.DrugDtl.ReportName = ""
        Me.DrugDtl.Top = 2.625!
        Me.DrugDtl.Width = 7.3125!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.3541667!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScreenings
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.75!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.75!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: no" & _
                    "rmal; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ital" & _
                    "ic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        DirectCast(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudID As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudName As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_DOB As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Gender As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents VisionDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents HearingDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents SpinalDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents HtWtDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_Dtl6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Grade As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents AcanthosisDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents DentalDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents HeadLiceDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents BloodPressDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents DrugDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
End Class
