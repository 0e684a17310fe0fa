Partial Public Class RptStudent
    Inherits NABaseRpt

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptStudent))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Dtl4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_DOB = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Gender = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Teacher = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Enrolled = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_CustomYN_1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Dtl11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Grade = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.RptSubConts = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.RptSubMeds = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.AlertDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.AllergyDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.IllnessDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.ImmunzDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.VisionDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.HearingDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.SpinalDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.HtWtDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.RptSubVsts = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Dtl12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_CustomYN_2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_CustomYN_3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.AcanthosisDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Dtl15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Medicaid_No = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.HeadLiceDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.DentalDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.txt_Custom = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Custom2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Insurance = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.RptSubProcs = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.RptSubIHPs = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_CustomDate = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.BloodPressDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.DrugDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_CustomYN_4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_CustomDate_2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_CustomList_4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.lbl_Footnote = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GrpHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_Dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_FullName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Student_ID = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GrpFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.lbl_Dtl18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Comments = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Enrolled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_CustomYN_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_CustomYN_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_CustomYN_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Medicaid_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Custom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Custom2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Insurance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_CustomDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_CustomYN_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_CustomDate_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_CustomList_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Footnote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_FullName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Student_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Comments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7604167!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Dtl4, Me.lbl_Dtl5, Me.lbl_DOB, Me.lbl_Gender, Me.lbl_Dtl3, Me.lbl_Dtl6, Me.lbl_Dtl7, Me.lbl_Dtl8, Me.lbl_Dtl9, Me.lbl_Dtl10, Me.lbl_Teacher, Me.lbl_Enrolled, Me.lbl_CustomYN_1, Me.txt_Notes, Me.lbl_Dtl11, Me.lbl_Grade, Me.RptSubConts, Me.Label1, Me.Label2, Me.RptSubMeds, Me.AlertDtl, Me.AllergyDtl, Me.IllnessDtl, Me.ImmunzDtl, Me.Label4, Me.VisionDtl, Me.HearingDtl, Me.SpinalDtl, Me.HtWtDtl, Me.Label6, Me.RptSubVsts, Me.lbl_Dtl12, Me.lbl_CustomYN_2, Me.lbl_Dtl13, Me.lbl_CustomYN_3, Me.lbl_Dtl14, Me.AcanthosisDtl, Me.lbl_Dtl15, Me.lbl_Dtl16, Me.lbl_Medicaid_No, Me.HeadLiceDtl, Me.DentalDtl, Me.txt_Custom, Me.txt_Custom2, Me.txt_Insurance, Me.Label3, Me.RptSubProcs, Me.RptSubIHPs, Me.Label5, Me.lbl_Dtl17, Me.lbl_CustomDate, Me.BloodPressDtl, Me.Label7, Me.DrugDtl, Me.Label8, Me.Label9, Me.lbl_CustomYN_4, Me.lbl_CustomDate_2, Me.txt_CustomList_4, Me.lbl_Dtl18, Me.txt_Comments})
        Me.Detail.Height = 7.80208!
        Me.Detail.Name = "Detail"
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
        Me.lbl_Dtl4.Left = 4.75!
        Me.lbl_Dtl4.MultiLine = False
        Me.lbl_Dtl4.Name = "lbl_Dtl4"
        Me.lbl_Dtl4.Style = "text-align: right; "
        Me.lbl_Dtl4.Text = "Date of Birth:"
        Me.lbl_Dtl4.Top = 0.263!
        Me.lbl_Dtl4.Width = 1.5625!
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
        Me.lbl_Dtl5.Left = 4.75!
        Me.lbl_Dtl5.MultiLine = False
        Me.lbl_Dtl5.Name = "lbl_Dtl5"
        Me.lbl_Dtl5.Style = "text-align: right; "
        Me.lbl_Dtl5.Text = "Gender:"
        Me.lbl_Dtl5.Top = 0.0625!
        Me.lbl_Dtl5.Width = 1.5625!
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
        Me.lbl_DOB.Left = 6.375!
        Me.lbl_DOB.Name = "lbl_DOB"
        Me.lbl_DOB.Style = "text-decoration: underline; "
        Me.lbl_DOB.Text = Nothing
        Me.lbl_DOB.Top = 0.263!
        Me.lbl_DOB.Width = 1.0!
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
        Me.lbl_Gender.DataField = "Gender"
        Me.lbl_Gender.Height = 0.1875!
        Me.lbl_Gender.HyperLink = Nothing
        Me.lbl_Gender.Left = 6.375!
        Me.lbl_Gender.MultiLine = False
        Me.lbl_Gender.Name = "lbl_Gender"
        Me.lbl_Gender.Style = "text-decoration: underline; "
        Me.lbl_Gender.Text = Nothing
        Me.lbl_Gender.Top = 0.0625!
        Me.lbl_Gender.Width = 1.0!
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
        Me.lbl_Dtl3.Left = 0.063!
        Me.lbl_Dtl3.MultiLine = False
        Me.lbl_Dtl3.Name = "lbl_Dtl3"
        Me.lbl_Dtl3.Style = "text-align: right; "
        Me.lbl_Dtl3.Text = "Teacher:"
        Me.lbl_Dtl3.Top = 0.252!
        Me.lbl_Dtl3.Width = 1.125!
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
        Me.lbl_Dtl6.Left = 0.0625!
        Me.lbl_Dtl6.MultiLine = False
        Me.lbl_Dtl6.Name = "lbl_Dtl6"
        Me.lbl_Dtl6.Style = "text-align: right; "
        Me.lbl_Dtl6.Text = "Custom List 4:"
        Me.lbl_Dtl6.Top = 1.4375!
        Me.lbl_Dtl6.Width = 1.125!
        '
        'lbl_Dtl7
        '
        Me.lbl_Dtl7.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl7.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl7.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl7.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl7.Height = 0.1875!
        Me.lbl_Dtl7.HyperLink = Nothing
        Me.lbl_Dtl7.Left = 0.083!
        Me.lbl_Dtl7.MultiLine = False
        Me.lbl_Dtl7.Name = "lbl_Dtl7"
        Me.lbl_Dtl7.Style = "text-align: right; "
        Me.lbl_Dtl7.Text = "Enrolled:"
        Me.lbl_Dtl7.Top = 0.463!
        Me.lbl_Dtl7.Width = 1.125!
        '
        'lbl_Dtl8
        '
        Me.lbl_Dtl8.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl8.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl8.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl8.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl8.Height = 0.1875!
        Me.lbl_Dtl8.HyperLink = Nothing
        Me.lbl_Dtl8.Left = 4.75!
        Me.lbl_Dtl8.MultiLine = False
        Me.lbl_Dtl8.Name = "lbl_Dtl8"
        Me.lbl_Dtl8.Style = "text-align: right; "
        Me.lbl_Dtl8.Text = "Special Ed.:"
        Me.lbl_Dtl8.Top = 0.463!
        Me.lbl_Dtl8.Width = 1.5625!
        '
        'lbl_Dtl9
        '
        Me.lbl_Dtl9.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl9.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl9.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl9.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl9.Height = 0.1875!
        Me.lbl_Dtl9.HyperLink = Nothing
        Me.lbl_Dtl9.Left = 0.0625!
        Me.lbl_Dtl9.MultiLine = False
        Me.lbl_Dtl9.Name = "lbl_Dtl9"
        Me.lbl_Dtl9.Style = "text-align: right; "
        Me.lbl_Dtl9.Text = "Insurance:"
        Me.lbl_Dtl9.Top = 0.875!
        Me.lbl_Dtl9.Width = 1.125!
        '
        'lbl_Dtl10
        '
        Me.lbl_Dtl10.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl10.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl10.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl10.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl10.Height = 0.1875!
        Me.lbl_Dtl10.HyperLink = Nothing
        Me.lbl_Dtl10.Left = 0.0625!
        Me.lbl_Dtl10.MultiLine = False
        Me.lbl_Dtl10.Name = "lbl_Dtl10"
        Me.lbl_Dtl10.Style = "text-align: right; "
        Me.lbl_Dtl10.Text = "Notes:"
        Me.lbl_Dtl10.Top = 1.6875!
        Me.lbl_Dtl10.Width = 1.125!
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
        Me.lbl_Teacher.Left = 1.25!
        Me.lbl_Teacher.MultiLine = False
        Me.lbl_Teacher.Name = "lbl_Teacher"
        Me.lbl_Teacher.Style = "text-decoration: underline; "
        Me.lbl_Teacher.Text = Nothing
        Me.lbl_Teacher.Top = 0.263!
        Me.lbl_Teacher.Width = 2.75!
        '
        'lbl_Enrolled
        '
        Me.lbl_Enrolled.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Enrolled.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Enrolled.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Enrolled.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Enrolled.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Enrolled.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Enrolled.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Enrolled.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Enrolled.DataField = "Enrolled"
        Me.lbl_Enrolled.Height = 0.1875!
        Me.lbl_Enrolled.HyperLink = Nothing
        Me.lbl_Enrolled.Left = 1.25!
        Me.lbl_Enrolled.MultiLine = False
        Me.lbl_Enrolled.Name = "lbl_Enrolled"
        Me.lbl_Enrolled.Style = "text-decoration: underline; "
        Me.lbl_Enrolled.Text = Nothing
        Me.lbl_Enrolled.Top = 0.463!
        Me.lbl_Enrolled.Width = 0.75!
        '
        'lbl_CustomYN_1
        '
        Me.lbl_CustomYN_1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_1.DataField = "CustomYN_1"
        Me.lbl_CustomYN_1.Height = 0.1875!
        Me.lbl_CustomYN_1.HyperLink = Nothing
        Me.lbl_CustomYN_1.Left = 6.375!
        Me.lbl_CustomYN_1.MultiLine = False
        Me.lbl_CustomYN_1.Name = "lbl_CustomYN_1"
        Me.lbl_CustomYN_1.Style = "text-decoration: underline; "
        Me.lbl_CustomYN_1.Text = Nothing
        Me.lbl_CustomYN_1.Top = 0.463!
        Me.lbl_CustomYN_1.Width = 1.0!
        '
        'txt_Notes
        '
        Me.txt_Notes.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.DataField = "Notes"
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 1.25!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = ""
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 1.6875!
        Me.txt_Notes.Width = 6.125!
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
        Me.lbl_Dtl11.Left = 0.0625!
        Me.lbl_Dtl11.MultiLine = False
        Me.lbl_Dtl11.Name = "lbl_Dtl11"
        Me.lbl_Dtl11.Style = "text-align: right; "
        Me.lbl_Dtl11.Text = "Grade:"
        Me.lbl_Dtl11.Top = 0.0625!
        Me.lbl_Dtl11.Width = 1.125!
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
        Me.lbl_Grade.Left = 1.25!
        Me.lbl_Grade.MultiLine = False
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "text-decoration: underline; "
        Me.lbl_Grade.Text = Nothing
        Me.lbl_Grade.Top = 0.0625!
        Me.lbl_Grade.Width = 0.75!
        '
        'RptSubConts
        '
        Me.RptSubConts.Border.BottomColor = System.Drawing.Color.Black
        Me.RptSubConts.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubConts.Border.LeftColor = System.Drawing.Color.Black
        Me.RptSubConts.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubConts.Border.RightColor = System.Drawing.Color.Black
        Me.RptSubConts.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubConts.Border.TopColor = System.Drawing.Color.Black
        Me.RptSubConts.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubConts.CloseBorder = False
        Me.RptSubConts.Height = 0.1875!
        Me.RptSubConts.Left = 0.0625!
        Me.RptSubConts.Name = "RptSubConts"
        Me.RptSubConts.Report = Nothing
        Me.RptSubConts.Top = 2.375!
        Me.RptSubConts.Width = 7.3125!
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
        Me.Label1.Left = 0.0625!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label1.Text = "Contacts"
        Me.Label1.Top = 2.1875!
        Me.Label1.Width = 1.125!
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
        Me.Label2.Left = 0.0625!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label2.Text = "Medications"
        Me.Label2.Top = 2.625!
        Me.Label2.Width = 1.125!
        '
        'RptSubMeds
        '
        Me.RptSubMeds.Border.BottomColor = System.Drawing.Color.Black
        Me.RptSubMeds.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubMeds.Border.LeftColor = System.Drawing.Color.Black
        Me.RptSubMeds.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubMeds.Border.RightColor = System.Drawing.Color.Black
        Me.RptSubMeds.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubMeds.Border.TopColor = System.Drawing.Color.Black
        Me.RptSubMeds.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubMeds.CloseBorder = False
        Me.RptSubMeds.Height = 0.1875!
        Me.RptSubMeds.Left = 0.0625!
        Me.RptSubMeds.Name = "RptSubMeds"
        Me.RptSubMeds.Report = Nothing
        Me.RptSubMeds.Top = 2.8125!
        Me.RptSubMeds.Width = 7.3125!
        '
        'AlertDtl
        '
        Me.AlertDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.AlertDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AlertDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.AlertDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AlertDtl.Border.RightColor = System.Drawing.Color.Black
        Me.AlertDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AlertDtl.Border.TopColor = System.Drawing.Color.Black
        Me.AlertDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AlertDtl.CloseBorder = False
        Me.AlertDtl.Height = 0.1875!
        Me.AlertDtl.Left = 0.0625!
        Me.AlertDtl.Name = "AlertDtl"
        Me.AlertDtl.Report = Nothing
        Me.AlertDtl.Top = 3.5!
        Me.AlertDtl.Width = 7.3125!
        '
        'AllergyDtl
        '
        Me.AllergyDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.AllergyDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AllergyDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.AllergyDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AllergyDtl.Border.RightColor = System.Drawing.Color.Black
        Me.AllergyDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AllergyDtl.Border.TopColor = System.Drawing.Color.Black
        Me.AllergyDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.AllergyDtl.CloseBorder = False
        Me.AllergyDtl.Height = 0.1875!
        Me.AllergyDtl.Left = 0.0625!
        Me.AllergyDtl.Name = "AllergyDtl"
        Me.AllergyDtl.Report = Nothing
        Me.AllergyDtl.Top = 3.75!
        Me.AllergyDtl.Width = 7.3125!
        '
        'IllnessDtl
        '
        Me.IllnessDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.IllnessDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.IllnessDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.IllnessDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.IllnessDtl.Border.RightColor = System.Drawing.Color.Black
        Me.IllnessDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.IllnessDtl.Border.TopColor = System.Drawing.Color.Black
        Me.IllnessDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.IllnessDtl.CloseBorder = False
        Me.IllnessDtl.Height = 0.1875!
        Me.IllnessDtl.Left = 0.0625!
        Me.IllnessDtl.Name = "IllnessDtl"
        Me.IllnessDtl.Report = Nothing
        Me.IllnessDtl.Top = 4.0!
        Me.IllnessDtl.Width = 7.3125!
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
        Me.ImmunzDtl.Left = 0.0625!
        Me.ImmunzDtl.Name = "ImmunzDtl"
        Me.ImmunzDtl.Report = Nothing
        Me.ImmunzDtl.Top = 4.4375!
        Me.ImmunzDtl.Width = 7.3125!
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
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 0.0625!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label4.Text = "Immunizations"
        Me.Label4.Top = 4.25!
        Me.Label4.Width = 1.375!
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
        Me.VisionDtl.Top = 4.6875!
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
        Me.HearingDtl.Left = 0.0625!
        Me.HearingDtl.Name = "HearingDtl"
        Me.HearingDtl.Report = Nothing
        Me.HearingDtl.Top = 4.9375!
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
        Me.SpinalDtl.Left = 0.0625!
        Me.SpinalDtl.Name = "SpinalDtl"
        Me.SpinalDtl.Report = Nothing
        Me.SpinalDtl.Top = 5.4375!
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
        Me.HtWtDtl.Left = 0.0625!
        Me.HtWtDtl.Name = "HtWtDtl"
        Me.HtWtDtl.Report = Nothing
        Me.HtWtDtl.Top = 5.1875!
        Me.HtWtDtl.Width = 7.3125!
        '
        'Label6
        '
        Me.Label6.Border.BottomColor = System.Drawing.Color.Black
        Me.Label6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.LeftColor = System.Drawing.Color.Black
        Me.Label6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.RightColor = System.Drawing.Color.Black
        Me.Label6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label6.Border.TopColor = System.Drawing.Color.Black
        Me.Label6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label6.Height = 0.1875!
        Me.Label6.HyperLink = Nothing
        Me.Label6.Left = 0.0625!
        Me.Label6.Name = "Label6"
        Me.Label6.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label6.Text = "Clinic Visits"
        Me.Label6.Top = 7.375!
        Me.Label6.Width = 1.125!
        '
        'RptSubVsts
        '
        Me.RptSubVsts.Border.BottomColor = System.Drawing.Color.Black
        Me.RptSubVsts.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubVsts.Border.LeftColor = System.Drawing.Color.Black
        Me.RptSubVsts.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubVsts.Border.RightColor = System.Drawing.Color.Black
        Me.RptSubVsts.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubVsts.Border.TopColor = System.Drawing.Color.Black
        Me.RptSubVsts.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubVsts.CloseBorder = False
        Me.RptSubVsts.Height = 0.1875!
        Me.RptSubVsts.Left = 0.0625!
        Me.RptSubVsts.Name = "RptSubVsts"
        Me.RptSubVsts.Report = Nothing
        Me.RptSubVsts.Top = 7.5625!
        Me.RptSubVsts.Width = 7.375!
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
        Me.lbl_Dtl12.Left = 4.75!
        Me.lbl_Dtl12.MultiLine = False
        Me.lbl_Dtl12.Name = "lbl_Dtl12"
        Me.lbl_Dtl12.Style = "text-align: right; "
        Me.lbl_Dtl12.Text = "Migrant.:"
        Me.lbl_Dtl12.Top = 0.6875!
        Me.lbl_Dtl12.Width = 1.5625!
        '
        'lbl_CustomYN_2
        '
        Me.lbl_CustomYN_2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_2.DataField = "CustomYN_2"
        Me.lbl_CustomYN_2.Height = 0.1875!
        Me.lbl_CustomYN_2.HyperLink = Nothing
        Me.lbl_CustomYN_2.Left = 6.375!
        Me.lbl_CustomYN_2.MultiLine = False
        Me.lbl_CustomYN_2.Name = "lbl_CustomYN_2"
        Me.lbl_CustomYN_2.Style = "text-decoration: underline; "
        Me.lbl_CustomYN_2.Text = Nothing
        Me.lbl_CustomYN_2.Top = 0.6875!
        Me.lbl_CustomYN_2.Width = 1.0!
        '
        'lbl_Dtl13
        '
        Me.lbl_Dtl13.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl13.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl13.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl13.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl13.Height = 0.1875!
        Me.lbl_Dtl13.HyperLink = Nothing
        Me.lbl_Dtl13.Left = 4.75!
        Me.lbl_Dtl13.MultiLine = False
        Me.lbl_Dtl13.Name = "lbl_Dtl13"
        Me.lbl_Dtl13.Style = "text-align: right; "
        Me.lbl_Dtl13.Text = "Type I.:"
        Me.lbl_Dtl13.Top = 0.863!
        Me.lbl_Dtl13.Width = 1.5625!
        '
        'lbl_CustomYN_3
        '
        Me.lbl_CustomYN_3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_3.DataField = "CustomYN_3"
        Me.lbl_CustomYN_3.Height = 0.1875!
        Me.lbl_CustomYN_3.HyperLink = Nothing
        Me.lbl_CustomYN_3.Left = 6.375!
        Me.lbl_CustomYN_3.Name = "lbl_CustomYN_3"
        Me.lbl_CustomYN_3.Style = "text-decoration: underline; "
        Me.lbl_CustomYN_3.Text = Nothing
        Me.lbl_CustomYN_3.Top = 0.875!
        Me.lbl_CustomYN_3.Width = 1.0!
        '
        'lbl_Dtl14
        '
        Me.lbl_Dtl14.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl14.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl14.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl14.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl14.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl14.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl14.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl14.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl14.Height = 0.1875!
        Me.lbl_Dtl14.HyperLink = Nothing
        Me.lbl_Dtl14.Left = 0.0625!
        Me.lbl_Dtl14.MultiLine = False
        Me.lbl_Dtl14.Name = "lbl_Dtl14"
        Me.lbl_Dtl14.Style = "text-align: right; "
        Me.lbl_Dtl14.Text = "District Data:"
        Me.lbl_Dtl14.Top = 1.0625!
        Me.lbl_Dtl14.Width = 1.125!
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
        Me.AcanthosisDtl.Left = 0.0625!
        Me.AcanthosisDtl.Name = "AcanthosisDtl"
        Me.AcanthosisDtl.Report = Nothing
        Me.AcanthosisDtl.Top = 5.6875!
        Me.AcanthosisDtl.Width = 7.3125!
        '
        'lbl_Dtl15
        '
        Me.lbl_Dtl15.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl15.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl15.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl15.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl15.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl15.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl15.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl15.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl15.Height = 0.1875!
        Me.lbl_Dtl15.HyperLink = Nothing
        Me.lbl_Dtl15.Left = 0.063!
        Me.lbl_Dtl15.MultiLine = False
        Me.lbl_Dtl15.Name = "lbl_Dtl15"
        Me.lbl_Dtl15.Style = "text-align: right; "
        Me.lbl_Dtl15.Text = "Custom2 Data:"
        Me.lbl_Dtl15.Top = 1.260917!
        Me.lbl_Dtl15.Width = 1.125!
        '
        'lbl_Dtl16
        '
        Me.lbl_Dtl16.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl16.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl16.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl16.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl16.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl16.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl16.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl16.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl16.Height = 0.1875!
        Me.lbl_Dtl16.HyperLink = Nothing
        Me.lbl_Dtl16.Left = 0.0625!
        Me.lbl_Dtl16.MultiLine = False
        Me.lbl_Dtl16.Name = "lbl_Dtl16"
        Me.lbl_Dtl16.Style = "text-align: right; "
        Me.lbl_Dtl16.Text = "Medicaid No.:"
        Me.lbl_Dtl16.Top = 0.6875!
        Me.lbl_Dtl16.Width = 1.125!
        '
        'lbl_Medicaid_No
        '
        Me.lbl_Medicaid_No.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Medicaid_No.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Medicaid_No.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Medicaid_No.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Medicaid_No.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Medicaid_No.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Medicaid_No.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Medicaid_No.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Medicaid_No.DataField = "Medicaid_No"
        Me.lbl_Medicaid_No.Height = 0.1875!
        Me.lbl_Medicaid_No.HyperLink = Nothing
        Me.lbl_Medicaid_No.Left = 1.25!
        Me.lbl_Medicaid_No.MultiLine = False
        Me.lbl_Medicaid_No.Name = "lbl_Medicaid_No"
        Me.lbl_Medicaid_No.Style = "text-decoration: underline; "
        Me.lbl_Medicaid_No.Text = Nothing
        Me.lbl_Medicaid_No.Top = 0.6875!
        Me.lbl_Medicaid_No.Width = 1.75!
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
        Me.HeadLiceDtl.Left = 0.0625!
        Me.HeadLiceDtl.Name = "HeadLiceDtl"
        Me.HeadLiceDtl.Report = Nothing
        Me.HeadLiceDtl.Top = 6.1875!
        Me.HeadLiceDtl.Width = 7.3125!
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
        Me.DentalDtl.Left = 0.0625!
        Me.DentalDtl.Name = "DentalDtl"
        Me.DentalDtl.Report = Nothing
        Me.DentalDtl.Top = 5.9375!
        Me.DentalDtl.Width = 7.3125!
        '
        'txt_Custom
        '
        Me.txt_Custom.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Custom.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Custom.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Custom.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Custom.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Custom.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Custom.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Custom.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Custom.DataField = "Custom"
        Me.txt_Custom.Height = 0.1875!
        Me.txt_Custom.Left = 1.25!
        Me.txt_Custom.Name = "txt_Custom"
        Me.txt_Custom.Style = ""
        Me.txt_Custom.Text = Nothing
        Me.txt_Custom.Top = 1.0625!
        Me.txt_Custom.Width = 3.4375!
        '
        'txt_Custom2
        '
        Me.txt_Custom2.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Custom2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Custom2.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Custom2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Custom2.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Custom2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Custom2.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Custom2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Custom2.DataField = "Custom2"
        Me.txt_Custom2.Height = 0.1875!
        Me.txt_Custom2.Left = 1.25!
        Me.txt_Custom2.Name = "txt_Custom2"
        Me.txt_Custom2.Style = ""
        Me.txt_Custom2.Text = Nothing
        Me.txt_Custom2.Top = 1.25!
        Me.txt_Custom2.Width = 3.4375!
        '
        'txt_Insurance
        '
        Me.txt_Insurance.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Insurance.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Insurance.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Insurance.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Insurance.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Insurance.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Insurance.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Insurance.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Insurance.DataField = "Insurance_Type"
        Me.txt_Insurance.Height = 0.1875!
        Me.txt_Insurance.Left = 1.25!
        Me.txt_Insurance.Name = "txt_Insurance"
        Me.txt_Insurance.Style = ""
        Me.txt_Insurance.Text = Nothing
        Me.txt_Insurance.Top = 0.875!
        Me.txt_Insurance.Width = 3.4375!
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
        Me.Label3.Left = 0.0625!
        Me.Label3.MultiLine = False
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label3.Text = "Procedures"
        Me.Label3.Top = 3.0625!
        Me.Label3.Width = 1.125!
        '
        'RptSubProcs
        '
        Me.RptSubProcs.Border.BottomColor = System.Drawing.Color.Black
        Me.RptSubProcs.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubProcs.Border.LeftColor = System.Drawing.Color.Black
        Me.RptSubProcs.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubProcs.Border.RightColor = System.Drawing.Color.Black
        Me.RptSubProcs.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubProcs.Border.TopColor = System.Drawing.Color.Black
        Me.RptSubProcs.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubProcs.CloseBorder = False
        Me.RptSubProcs.Height = 0.1875!
        Me.RptSubProcs.Left = 0.0625!
        Me.RptSubProcs.Name = "RptSubProcs"
        Me.RptSubProcs.Report = Nothing
        Me.RptSubProcs.Top = 3.25!
        Me.RptSubProcs.Width = 7.3125!
        '
        'RptSubIHPs
        '
        Me.RptSubIHPs.Border.BottomColor = System.Drawing.Color.Black
        Me.RptSubIHPs.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubIHPs.Border.LeftColor = System.Drawing.Color.Black
        Me.RptSubIHPs.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubIHPs.Border.RightColor = System.Drawing.Color.Black
        Me.RptSubIHPs.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubIHPs.Border.TopColor = System.Drawing.Color.Black
        Me.RptSubIHPs.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubIHPs.CloseBorder = False
        Me.RptSubIHPs.Height = 0.1875!
        Me.RptSubIHPs.Left = 0.0625!
        Me.RptSubIHPs.Name = "RptSubIHPs"
        Me.RptSubIHPs.Report = Nothing
        Me.RptSubIHPs.Top = 7.125!
        Me.RptSubIHPs.Width = 7.375!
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
        Me.Label5.Left = 0.0625!
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label5.Text = "IHPs"
        Me.Label5.Top = 6.9375!
        Me.Label5.Width = 1.125!
        '
        'lbl_Dtl17
        '
        Me.lbl_Dtl17.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl17.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl17.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl17.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl17.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl17.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl17.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl17.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl17.Height = 0.1875!
        Me.lbl_Dtl17.HyperLink = Nothing
        Me.lbl_Dtl17.Left = 4.75!
        Me.lbl_Dtl17.MultiLine = False
        Me.lbl_Dtl17.Name = "lbl_Dtl17"
        Me.lbl_Dtl17.Style = "text-align: right; "
        Me.lbl_Dtl17.Text = "Custom Date.:"
        Me.lbl_Dtl17.Top = 1.261!
        Me.lbl_Dtl17.Width = 1.5625!
        '
        'lbl_CustomDate
        '
        Me.lbl_CustomDate.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_CustomDate.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomDate.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_CustomDate.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomDate.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_CustomDate.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomDate.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_CustomDate.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomDate.DataField = "Custom_Date"
        Me.lbl_CustomDate.Height = 0.1875!
        Me.lbl_CustomDate.HyperLink = Nothing
        Me.lbl_CustomDate.Left = 6.375!
        Me.lbl_CustomDate.Name = "lbl_CustomDate"
        Me.lbl_CustomDate.Style = "text-decoration: underline; "
        Me.lbl_CustomDate.Text = Nothing
        Me.lbl_CustomDate.Top = 1.261!
        Me.lbl_CustomDate.Width = 1.0!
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
        Me.BloodPressDtl.Left = 0.0625!
        Me.BloodPressDtl.Name = "BloodPressDtl"
        Me.BloodPressDtl.Report = Nothing
        Me.BloodPressDtl.Top = 6.4375!
        Me.BloodPressDtl.Width = 7.3125!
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
        Me.Label7.DataField = "School_No"
        Me.Label7.Height = 0.1875!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 4.0625!
        Me.Label7.MultiLine = False
        Me.Label7.Name = "Label7"
        Me.Label7.Style = "text-decoration: underline; "
        Me.Label7.Text = Nothing
        Me.Label7.Top = 0.0625!
        Me.Label7.Visible = False
        Me.Label7.Width = 0.5!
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
        Me.DrugDtl.Left = 0.0625!
        Me.DrugDtl.Name = "DrugDtl"
        Me.DrugDtl.Report = Nothing
        Me.DrugDtl.Top = 6.6875!
        Me.DrugDtl.Width = 7.3125!
        '
        'Label8
        '
        Me.Label8.Border.BottomColor = System.Drawing.Color.Black
        Me.Label8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.LeftColor = System.Drawing.Color.Black
        Me.Label8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.RightColor = System.Drawing.Color.Black
        Me.Label8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.TopColor = System.Drawing.Color.Black
        Me.Label8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Height = 0.1875!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 4.75!
        Me.Label8.MultiLine = False
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "text-align: right; "
        Me.Label8.Text = "Custom Y/N4.:"
        Me.Label8.Top = 1.0625!
        Me.Label8.Width = 1.5625!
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
        Me.Label9.Left = 4.75!
        Me.Label9.MultiLine = False
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "text-align: right; "
        Me.Label9.Text = "Custom Date 2.:"
        Me.Label9.Top = 1.4375!
        Me.Label9.Width = 1.5625!
        '
        'lbl_CustomYN_4
        '
        Me.lbl_CustomYN_4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_CustomYN_4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomYN_4.DataField = "CustomYN_4"
        Me.lbl_CustomYN_4.Height = 0.1875!
        Me.lbl_CustomYN_4.HyperLink = Nothing
        Me.lbl_CustomYN_4.Left = 6.375!
        Me.lbl_CustomYN_4.Name = "lbl_CustomYN_4"
        Me.lbl_CustomYN_4.Style = "text-decoration: underline; "
        Me.lbl_CustomYN_4.Text = Nothing
        Me.lbl_CustomYN_4.Top = 1.0625!
        Me.lbl_CustomYN_4.Width = 1.0!
        '
        'lbl_CustomDate_2
        '
        Me.lbl_CustomDate_2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_CustomDate_2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomDate_2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_CustomDate_2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomDate_2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_CustomDate_2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomDate_2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_CustomDate_2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_CustomDate_2.DataField = "Custom_Date2"
        Me.lbl_CustomDate_2.Height = 0.1875!
        Me.lbl_CustomDate_2.HyperLink = Nothing
        Me.lbl_CustomDate_2.Left = 6.375!
        Me.lbl_CustomDate_2.Name = "lbl_CustomDate_2"
        Me.lbl_CustomDate_2.Style = "text-decoration: underline; "
        Me.lbl_CustomDate_2.Text = Nothing
        Me.lbl_CustomDate_2.Top = 1.4375!
        Me.lbl_CustomDate_2.Width = 1.0!
        '
        'txt_CustomList_4
        '
        Me.txt_CustomList_4.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_CustomList_4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_CustomList_4.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_CustomList_4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_CustomList_4.Border.RightColor = System.Drawing.Color.Black
        Me.txt_CustomList_4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_CustomList_4.Border.TopColor = System.Drawing.Color.Black
        Me.txt_CustomList_4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_CustomList_4.DataField = "Custom4"
        Me.txt_CustomList_4.Height = 0.1875!
        Me.txt_CustomList_4.Left = 1.25!
        Me.txt_CustomList_4.Name = "txt_CustomList_4"
        Me.txt_CustomList_4.Style = ""
        Me.txt_CustomList_4.Text = Nothing
        Me.txt_CustomList_4.Top = 1.4375!
        Me.txt_CustomList_4.Width = 3.4375!
        '
        'PageFooter
        '
        Me.PageFooter.CanGrow = False
        Me.PageFooter.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Footnote})
        Me.PageFooter.Height = 0.2395833!
        Me.PageFooter.Name = "PageFooter"
        '
        'lbl_Footnote
        '
        Me.lbl_Footnote.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Footnote.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Footnote.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Footnote.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Footnote.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Footnote.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Footnote.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Footnote.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Footnote.Height = 0.1875!
        Me.lbl_Footnote.HyperLink = Nothing
        Me.lbl_Footnote.Left = 2.0!
        Me.lbl_Footnote.Name = "lbl_Footnote"
        Me.lbl_Footnote.Style = "font-size: 8pt; "
        Me.lbl_Footnote.Text = "* = Lives with"
        Me.lbl_Footnote.Top = 0.0625!
        Me.lbl_Footnote.Width = 1.25!
        '
        'GrpHdr
        '
        Me.GrpHdr.ColumnGroupKeepTogether = True
        Me.GrpHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Dtl2, Me.lbl_Dtl1, Me.txt_FullName, Me.txt_Student_ID})
        Me.GrpHdr.DataField = "Student_Key"
        Me.GrpHdr.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.All
        Me.GrpHdr.Height = 0.2604167!
        Me.GrpHdr.KeepTogether = True
        Me.GrpHdr.Name = "GrpHdr"
        Me.GrpHdr.RepeatStyle = GrapeCity.ActiveReports.SectionReportModel.RepeatStyle.OnPage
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
        Me.lbl_Dtl2.Top = 0.05208333!
        Me.lbl_Dtl2.Width = 1.125!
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
        Me.lbl_Dtl1.Left = 4.625!
        Me.lbl_Dtl1.MultiLine = False
        Me.lbl_Dtl1.Name = "lbl_Dtl1"
        Me.lbl_Dtl1.Style = "text-align: right; "
        Me.lbl_Dtl1.Text = "Student ID:"
        Me.lbl_Dtl1.Top = 0.05208333!
        Me.lbl_Dtl1.Width = 1.125!
        '
        'txt_FullName
        '
        Me.txt_FullName.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_FullName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_FullName.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_FullName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_FullName.Border.RightColor = System.Drawing.Color.Black
        Me.txt_FullName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_FullName.Border.TopColor = System.Drawing.Color.Black
        Me.txt_FullName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_FullName.DataField = "Student_Key"
        Me.txt_FullName.Height = 0.1875!
        Me.txt_FullName.Left = 1.25!
        Me.txt_FullName.Name = "txt_FullName"
        Me.txt_FullName.Style = "ddo-char-set: 0; text-decoration: underline; font-size: 9.75pt; "
        Me.txt_FullName.Text = Nothing
        Me.txt_FullName.Top = 0.063!
        Me.txt_FullName.Width = 3.3125!
        '
        'txt_Student_ID
        '
        Me.txt_Student_ID.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Student_ID.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Student_ID.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Student_ID.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Student_ID.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Student_ID.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Student_ID.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Student_ID.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Student_ID.DataField = "Student_ID"
        Me.txt_Student_ID.Height = 0.1875!
        Me.txt_Student_ID.Left = 5.813!
        Me.txt_Student_ID.Name = "txt_Student_ID"
        Me.txt_Student_ID.Style = "ddo-char-set: 0; text-decoration: underline; font-size: 9.75pt; "
        Me.txt_Student_ID.Text = Nothing
        Me.txt_Student_ID.Top = 0.052!
        Me.txt_Student_ID.Width = 1.5!
        '
        'GrpFtr
        '
        Me.GrpFtr.Height = 0!
        Me.GrpFtr.Name = "GrpFtr"
        '
        'lbl_Dtl18
        '
        Me.lbl_Dtl18.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Dtl18.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl18.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Dtl18.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl18.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Dtl18.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl18.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Dtl18.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Dtl18.Height = 0.1875!
        Me.lbl_Dtl18.HyperLink = Nothing
        Me.lbl_Dtl18.Left = 0.0625!
        Me.lbl_Dtl18.MultiLine = False
        Me.lbl_Dtl18.Name = "lbl_Dtl18"
        Me.lbl_Dtl18.Style = "text-align: right; "
        Me.lbl_Dtl18.Text = "Comments:"
        Me.lbl_Dtl18.Top = 1.9375!
        Me.lbl_Dtl18.Width = 1.125!
        '
        'txt_Comments
        '
        Me.txt_Comments.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Comments.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Comments.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Comments.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Comments.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Comments.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Comments.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Comments.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Comments.DataField = "Notes"
        Me.txt_Comments.Height = 0.1875!
        Me.txt_Comments.Left = 1.25!
        Me.txt_Comments.Name = "txt_Comments"
        Me.txt_Comments.Style = ""
        Me.txt_Comments.Text = Nothing
        Me.txt_Comments.Top = 1.9375!
        Me.txt_Comments.Width = 6.125!
        '
        'RptStudent
        '
        Me.MasterReport = False
        Me.PageSettings.DefaultPaperSize = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GrpHdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GrpFtr)
        Me.Sections.Add(Me.PageFooter)
        Me.ShowParameterUI = False
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
                    "ont-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", _
                    "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Enrolled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_CustomYN_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_CustomYN_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_CustomYN_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Medicaid_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Custom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Custom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Insurance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_CustomDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_CustomYN_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_CustomDate_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_CustomList_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Footnote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_FullName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Student_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Comments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
