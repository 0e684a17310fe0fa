Partial Public Class RptOregon_SecH
    Inherits NABaseRpt

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptOregon_SecH))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lin_Sig2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_30 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_29 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_GradesServed = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Total_Enrollment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudsNotCounted = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_AdjustedEnrollment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Studs_K_7_HepA = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_31 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_32 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_01 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_StudsWithAll = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_03 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_28 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_04 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AllReq_DTP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_05 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AllReq_Varicella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_06 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AllReq_Measles = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_07 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AllReq_Polio = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_08 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AllReq_MMR = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_09 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AllReq_HepB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_MedExempts = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMedExempts = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NoRecord = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMed_Module = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NonMed_HCP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NonMedEx_DTP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_20 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_21 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_19 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMedEx_Varicella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_22 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMedEx_Polio = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_23 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMedEx_Measles = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_24 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMedEx_Rubella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NonMedEx_Mumps = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NonMedEx_HepA = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_25 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMedEx_HepB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_26 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_27 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AllNonMedExempts = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageBreak1 = New GrapeCity.ActiveReports.SectionReportModel.PageBreak()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_PercentVacc_DTP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentVacc_Polio = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentVacc_Varicella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentVacc_Measles = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentVacc_Mumps = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentVacc_Rubella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentVacc_HepB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentVacc_HepA = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentVacc_All = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_AdjEnrollment2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentNoImm = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PercentMedical = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NotCounted = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingAllVaccs = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingHepA = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingHepB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingRubella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingMumps = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingMeasles = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingVaricella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingPolio = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_MissingDTP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GroupHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GroupFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.Label19 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label20 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        CType(Me.lbl_30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_GradesServed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Total_Enrollment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudsNotCounted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AdjustedEnrollment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Studs_K_7_HepA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudsWithAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AllReq_DTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AllReq_Varicella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AllReq_Measles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AllReq_Polio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AllReq_MMR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AllReq_HepB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MedExempts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedExempts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMed_Module, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMed_HCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedEx_DTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedEx_Varicella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedEx_Polio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedEx_Measles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedEx_Rubella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedEx_Mumps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedEx_HepA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMedEx_HepB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AllNonMedExempts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_DTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_Polio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_Varicella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_Measles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_Mumps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_Rubella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_HepB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_HepA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentVacc_All, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AdjEnrollment2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentNoImm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PercentMedical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotCounted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingAllVaccs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingHepA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingHepB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingRubella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingMumps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingMeasles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingVaricella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingPolio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MissingDTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7708333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lin_Sig2, Me.lbl_30, Me.lbl_29, Me.txt_GradesServed, Me.txt_Total_Enrollment, Me.txt_StudsNotCounted, Me.txt_AdjustedEnrollment, Me.txt_Studs_K_7_HepA, Me.lbl_31, Me.lbl_32, Me.lbl_01, Me.txt_StudsWithAll, Me.lbl_03, Me.lbl_28, Me.lbl_04, Me.txt_AllReq_DTP, Me.lbl_05, Me.txt_AllReq_Varicella, Me.lbl_06, Me.txt_AllReq_Measles, Me.lbl_07, Me.txt_AllReq_Polio, Me.lbl_08, Me.txt_AllReq_MMR, Me.lbl_09, Me.txt_AllReq_HepB, Me.lbl_11, Me.txt_MedExempts, Me.lbl_14, Me.txt_NonMedExempts, Me.lbl_13, Me.lbl_12, Me.txt_NoRecord, Me.lbl_15, Me.lbl_16, Me.lbl_17, Me.txt_NonMed_Module, Me.txt_NonMed_HCP, Me.txt_NonMedEx_DTP, Me.lbl_20, Me.lbl_21, Me.lbl_19, Me.txt_NonMedEx_Varicella, Me.lbl_18, Me.lbl_22, Me.txt_NonMedEx_Polio, Me.lbl_23, Me.txt_NonMedEx_Measles, Me.lbl_24, Me.txt_NonMedEx_Rubella, Me.txt_NonMedEx_Mumps, Me.txt_NonMedEx_HepA, Me.lbl_25, Me.txt_NonMedEx_HepB, Me.lbl_26, Me.lbl_27, Me.txt_AllNonMedExempts, Me.PageBreak1, Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.Label7, Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label12, Me.Label13, Me.Label14, Me.Label15, Me.Label16, Me.Label17, Me.Label18, Me.txt_PercentVacc_DTP, Me.txt_PercentVacc_Polio, Me.txt_PercentVacc_Varicella, Me.txt_PercentVacc_Measles, Me.txt_PercentVacc_Mumps, Me.txt_PercentVacc_Rubella, Me.txt_PercentVacc_HepB, Me.txt_PercentVacc_HepA, Me.txt_PercentVacc_All, Me.txt_AdjEnrollment2, Me.txt_PercentNoImm, Me.txt_PercentMedical, Me.txt_NotCounted, Me.txt_MissingAllVaccs, Me.txt_MissingHepA, Me.txt_MissingHepB, Me.txt_MissingRubella, Me.txt_MissingMumps, Me.txt_MissingMeasles, Me.txt_MissingVaricella, Me.txt_MissingPolio, Me.txt_MissingDTP})
        Me.Detail.Height = 8.319443!
        Me.Detail.Name = "Detail"
        '
        'lin_Sig2
        '
        Me.lin_Sig2.Height = 3.75!
        Me.lin_Sig2.Left = 3.9!
        Me.lin_Sig2.LineWeight = 1.0!
        Me.lin_Sig2.Name = "lin_Sig2"
        Me.lin_Sig2.Top = 0.0620001!
        Me.lin_Sig2.Visible = False
        Me.lin_Sig2.Width = 0.0!
        Me.lin_Sig2.X1 = 3.9!
        Me.lin_Sig2.X2 = 3.9!
        Me.lin_Sig2.Y1 = 0.0620001!
        Me.lin_Sig2.Y2 = 3.812!
        '
        'lbl_30
        '
        Me.lbl_30.DataField = ""
        Me.lbl_30.Height = 0.1875!
        Me.lbl_30.HyperLink = Nothing
        Me.lbl_30.Left = 0.125!
        Me.lbl_30.Name = "lbl_30"
        Me.lbl_30.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_30.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_30.Text = "Grades served at this school:"
        Me.lbl_30.Top = 0.062!
        Me.lbl_30.Width = 1.937!
        '
        'lbl_29
        '
        Me.lbl_29.DataField = ""
        Me.lbl_29.Height = 0.1875!
        Me.lbl_29.HyperLink = Nothing
        Me.lbl_29.Left = 0.125!
        Me.lbl_29.Name = "lbl_29"
        Me.lbl_29.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_29.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_29.Text = "Total enrollment:"
        Me.lbl_29.Top = 0.312!
        Me.lbl_29.Width = 1.625!
        '
        'txt_GradesServed
        '
        Me.txt_GradesServed.CanGrow = False
        Me.txt_GradesServed.DataField = ""
        Me.txt_GradesServed.DistinctField = ""
        Me.txt_GradesServed.Height = 0.1875!
        Me.txt_GradesServed.Left = 2.062!
        Me.txt_GradesServed.MultiLine = False
        Me.txt_GradesServed.Name = "txt_GradesServed"
        Me.txt_GradesServed.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_GradesServed.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: left; text-decora" &
    "tion: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-w" &
    "rap-mode: nowrap"
        Me.txt_GradesServed.SummaryGroup = ""
        Me.txt_GradesServed.Text = "K-12"
        Me.txt_GradesServed.Top = 0.062!
        Me.txt_GradesServed.Width = 1.125!
        '
        'txt_Total_Enrollment
        '
        Me.txt_Total_Enrollment.CanGrow = False
        Me.txt_Total_Enrollment.DataField = ""
        Me.txt_Total_Enrollment.DistinctField = ""
        Me.txt_Total_Enrollment.Height = 0.1875!
        Me.txt_Total_Enrollment.Left = 2.062!
        Me.txt_Total_Enrollment.MultiLine = False
        Me.txt_Total_Enrollment.Name = "txt_Total_Enrollment"
        Me.txt_Total_Enrollment.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_Total_Enrollment.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_Total_Enrollment.SummaryGroup = ""
        Me.txt_Total_Enrollment.Text = "12,345"
        Me.txt_Total_Enrollment.Top = 0.312!
        Me.txt_Total_Enrollment.Width = 0.5!
        '
        'txt_StudsNotCounted
        '
        Me.txt_StudsNotCounted.CanGrow = False
        Me.txt_StudsNotCounted.DataField = ""
        Me.txt_StudsNotCounted.DistinctField = ""
        Me.txt_StudsNotCounted.Height = 0.1875!
        Me.txt_StudsNotCounted.Left = 2.062!
        Me.txt_StudsNotCounted.MultiLine = False
        Me.txt_StudsNotCounted.Name = "txt_StudsNotCounted"
        Me.txt_StudsNotCounted.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_StudsNotCounted.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_StudsNotCounted.SummaryGroup = ""
        Me.txt_StudsNotCounted.Text = "1,234"
        Me.txt_StudsNotCounted.Top = 0.562!
        Me.txt_StudsNotCounted.Width = 0.5!
        '
        'txt_AdjustedEnrollment
        '
        Me.txt_AdjustedEnrollment.CanGrow = False
        Me.txt_AdjustedEnrollment.DataField = ""
        Me.txt_AdjustedEnrollment.DistinctField = ""
        Me.txt_AdjustedEnrollment.Height = 0.1875!
        Me.txt_AdjustedEnrollment.Left = 2.062!
        Me.txt_AdjustedEnrollment.MultiLine = False
        Me.txt_AdjustedEnrollment.Name = "txt_AdjustedEnrollment"
        Me.txt_AdjustedEnrollment.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AdjustedEnrollment.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AdjustedEnrollment.SummaryGroup = ""
        Me.txt_AdjustedEnrollment.Text = "12,345"
        Me.txt_AdjustedEnrollment.Top = 0.8010001!
        Me.txt_AdjustedEnrollment.Width = 0.5!
        '
        'txt_Studs_K_7_HepA
        '
        Me.txt_Studs_K_7_HepA.CanGrow = False
        Me.txt_Studs_K_7_HepA.DataField = ""
        Me.txt_Studs_K_7_HepA.DistinctField = ""
        Me.txt_Studs_K_7_HepA.Height = 0.1875!
        Me.txt_Studs_K_7_HepA.Left = 1.0!
        Me.txt_Studs_K_7_HepA.MultiLine = False
        Me.txt_Studs_K_7_HepA.Name = "txt_Studs_K_7_HepA"
        Me.txt_Studs_K_7_HepA.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_Studs_K_7_HepA.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_Studs_K_7_HepA.SummaryGroup = ""
        Me.txt_Studs_K_7_HepA.Text = "12,345"
        Me.txt_Studs_K_7_HepA.Top = 2.188!
        Me.txt_Studs_K_7_HepA.Width = 0.4999995!
        '
        'lbl_31
        '
        Me.lbl_31.DataField = ""
        Me.lbl_31.Height = 0.1875!
        Me.lbl_31.HyperLink = Nothing
        Me.lbl_31.Left = 0.125!
        Me.lbl_31.Name = "lbl_31"
        Me.lbl_31.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_31.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_31.Text = "Students not counted:"
        Me.lbl_31.Top = 0.562!
        Me.lbl_31.Width = 1.625!
        '
        'lbl_32
        '
        Me.lbl_32.DataField = ""
        Me.lbl_32.Height = 0.1875!
        Me.lbl_32.HyperLink = Nothing
        Me.lbl_32.Left = 0.125!
        Me.lbl_32.Name = "lbl_32"
        Me.lbl_32.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_32.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_32.Text = "Adjusted enrollment:"
        Me.lbl_32.Top = 0.8010001!
        Me.lbl_32.Width = 1.625!
        '
        'lbl_01
        '
        Me.lbl_01.DataField = ""
        Me.lbl_01.Height = 0.375!
        Me.lbl_01.HyperLink = Nothing
        Me.lbl_01.Left = 0.125!
        Me.lbl_01.Name = "lbl_01"
        Me.lbl_01.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_01.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_01.Text = "Fill in the total number of students who have all of the vaccines required for the" &
    "ir age level"
        Me.lbl_01.Top = 1.062!
        Me.lbl_01.Width = 3.062!
        '
        'txt_StudsWithAll
        '
        Me.txt_StudsWithAll.CanGrow = False
        Me.txt_StudsWithAll.DataField = ""
        Me.txt_StudsWithAll.DistinctField = ""
        Me.txt_StudsWithAll.Height = 0.1875!
        Me.txt_StudsWithAll.Left = 2.687!
        Me.txt_StudsWithAll.MultiLine = False
        Me.txt_StudsWithAll.Name = "txt_StudsWithAll"
        Me.txt_StudsWithAll.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_StudsWithAll.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_StudsWithAll.SummaryGroup = ""
        Me.txt_StudsWithAll.Text = "12,345"
        Me.txt_StudsWithAll.Top = 2.188!
        Me.txt_StudsWithAll.Width = 0.4999998!
        '
        'lbl_03
        '
        Me.lbl_03.DataField = ""
        Me.lbl_03.Height = 0.1875!
        Me.lbl_03.HyperLink = Nothing
        Me.lbl_03.Left = 0.125!
        Me.lbl_03.Name = "lbl_03"
        Me.lbl_03.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_03.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_03.Text = "Hep A"
        Me.lbl_03.Top = 2.188!
        Me.lbl_03.Width = 2.875!
        '
        'lbl_28
        '
        Me.lbl_28.DataField = ""
        Me.lbl_28.Height = 0.1875!
        Me.lbl_28.HyperLink = Nothing
        Me.lbl_28.Left = 1.812!
        Me.lbl_28.Name = "lbl_28"
        Me.lbl_28.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_28.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_28.Text = "All"
        Me.lbl_28.Top = 2.188!
        Me.lbl_28.Width = 2.875!
        '
        'lbl_04
        '
        Me.lbl_04.DataField = ""
        Me.lbl_04.Height = 0.1875!
        Me.lbl_04.HyperLink = Nothing
        Me.lbl_04.Left = 0.125!
        Me.lbl_04.Name = "lbl_04"
        Me.lbl_04.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_04.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_04.Text = "DTaP/Tdap"
        Me.lbl_04.Top = 1.437!
        Me.lbl_04.Width = 0.812!
        '
        'txt_AllReq_DTP
        '
        Me.txt_AllReq_DTP.CanGrow = False
        Me.txt_AllReq_DTP.DataField = ""
        Me.txt_AllReq_DTP.DistinctField = ""
        Me.txt_AllReq_DTP.Height = 0.1875!
        Me.txt_AllReq_DTP.Left = 1.0!
        Me.txt_AllReq_DTP.MultiLine = False
        Me.txt_AllReq_DTP.Name = "txt_AllReq_DTP"
        Me.txt_AllReq_DTP.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AllReq_DTP.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AllReq_DTP.SummaryGroup = ""
        Me.txt_AllReq_DTP.Text = "12,345"
        Me.txt_AllReq_DTP.Top = 1.437!
        Me.txt_AllReq_DTP.Width = 0.5000001!
        '
        'lbl_05
        '
        Me.lbl_05.DataField = ""
        Me.lbl_05.Height = 0.1875!
        Me.lbl_05.HyperLink = Nothing
        Me.lbl_05.Left = 0.125!
        Me.lbl_05.Name = "lbl_05"
        Me.lbl_05.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_05.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_05.Text = "Varicella"
        Me.lbl_05.Top = 1.686!
        Me.lbl_05.Width = 0.812!
        '
        'txt_AllReq_Varicella
        '
        Me.txt_AllReq_Varicella.CanGrow = False
        Me.txt_AllReq_Varicella.DataField = ""
        Me.txt_AllReq_Varicella.DistinctField = ""
        Me.txt_AllReq_Varicella.Height = 0.1875!
        Me.txt_AllReq_Varicella.Left = 1.0!
        Me.txt_AllReq_Varicella.MultiLine = False
        Me.txt_AllReq_Varicella.Name = "txt_AllReq_Varicella"
        Me.txt_AllReq_Varicella.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AllReq_Varicella.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AllReq_Varicella.SummaryGroup = ""
        Me.txt_AllReq_Varicella.Text = "12,345"
        Me.txt_AllReq_Varicella.Top = 1.686!
        Me.txt_AllReq_Varicella.Width = 0.5000001!
        '
        'lbl_06
        '
        Me.lbl_06.DataField = ""
        Me.lbl_06.Height = 0.1875!
        Me.lbl_06.HyperLink = Nothing
        Me.lbl_06.Left = 0.125!
        Me.lbl_06.Name = "lbl_06"
        Me.lbl_06.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_06.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_06.Text = "Measles"
        Me.lbl_06.Top = 1.937!
        Me.lbl_06.Width = 0.812!
        '
        'txt_AllReq_Measles
        '
        Me.txt_AllReq_Measles.CanGrow = False
        Me.txt_AllReq_Measles.DataField = ""
        Me.txt_AllReq_Measles.DistinctField = ""
        Me.txt_AllReq_Measles.Height = 0.1875!
        Me.txt_AllReq_Measles.Left = 1.0!
        Me.txt_AllReq_Measles.MultiLine = False
        Me.txt_AllReq_Measles.Name = "txt_AllReq_Measles"
        Me.txt_AllReq_Measles.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AllReq_Measles.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AllReq_Measles.SummaryGroup = ""
        Me.txt_AllReq_Measles.Text = "12,345"
        Me.txt_AllReq_Measles.Top = 1.937!
        Me.txt_AllReq_Measles.Width = 0.5000001!
        '
        'lbl_07
        '
        Me.lbl_07.DataField = ""
        Me.lbl_07.Height = 0.1875!
        Me.lbl_07.HyperLink = Nothing
        Me.lbl_07.Left = 1.812!
        Me.lbl_07.Name = "lbl_07"
        Me.lbl_07.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_07.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_07.Text = "Polio"
        Me.lbl_07.Top = 1.437!
        Me.lbl_07.Width = 0.812!
        '
        'txt_AllReq_Polio
        '
        Me.txt_AllReq_Polio.CanGrow = False
        Me.txt_AllReq_Polio.DataField = ""
        Me.txt_AllReq_Polio.DistinctField = ""
        Me.txt_AllReq_Polio.Height = 0.1875!
        Me.txt_AllReq_Polio.Left = 2.687!
        Me.txt_AllReq_Polio.MultiLine = False
        Me.txt_AllReq_Polio.Name = "txt_AllReq_Polio"
        Me.txt_AllReq_Polio.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AllReq_Polio.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AllReq_Polio.SummaryGroup = ""
        Me.txt_AllReq_Polio.Tag = ""
        Me.txt_AllReq_Polio.Text = "12,345"
        Me.txt_AllReq_Polio.Top = 1.437!
        Me.txt_AllReq_Polio.Width = 0.5000001!
        '
        'lbl_08
        '
        Me.lbl_08.DataField = ""
        Me.lbl_08.Height = 0.1875!
        Me.lbl_08.HyperLink = Nothing
        Me.lbl_08.Left = 1.812!
        Me.lbl_08.Name = "lbl_08"
        Me.lbl_08.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_08.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_08.Text = "MMR"
        Me.lbl_08.Top = 1.686!
        Me.lbl_08.Width = 0.812!
        '
        'txt_AllReq_MMR
        '
        Me.txt_AllReq_MMR.CanGrow = False
        Me.txt_AllReq_MMR.DataField = ""
        Me.txt_AllReq_MMR.DistinctField = ""
        Me.txt_AllReq_MMR.Height = 0.1875!
        Me.txt_AllReq_MMR.Left = 2.687!
        Me.txt_AllReq_MMR.MultiLine = False
        Me.txt_AllReq_MMR.Name = "txt_AllReq_MMR"
        Me.txt_AllReq_MMR.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AllReq_MMR.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AllReq_MMR.SummaryGroup = ""
        Me.txt_AllReq_MMR.Tag = ""
        Me.txt_AllReq_MMR.Text = "12,345"
        Me.txt_AllReq_MMR.Top = 1.687!
        Me.txt_AllReq_MMR.Width = 0.5000001!
        '
        'lbl_09
        '
        Me.lbl_09.DataField = ""
        Me.lbl_09.Height = 0.1875!
        Me.lbl_09.HyperLink = Nothing
        Me.lbl_09.Left = 1.812!
        Me.lbl_09.Name = "lbl_09"
        Me.lbl_09.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_09.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_09.Text = "Hep B"
        Me.lbl_09.Top = 1.937!
        Me.lbl_09.Width = 0.812!
        '
        'txt_AllReq_HepB
        '
        Me.txt_AllReq_HepB.CanGrow = False
        Me.txt_AllReq_HepB.DataField = ""
        Me.txt_AllReq_HepB.DistinctField = ""
        Me.txt_AllReq_HepB.Height = 0.1875!
        Me.txt_AllReq_HepB.Left = 2.687!
        Me.txt_AllReq_HepB.MultiLine = False
        Me.txt_AllReq_HepB.Name = "txt_AllReq_HepB"
        Me.txt_AllReq_HepB.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AllReq_HepB.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AllReq_HepB.SummaryGroup = ""
        Me.txt_AllReq_HepB.Text = "12,345"
        Me.txt_AllReq_HepB.Top = 1.937!
        Me.txt_AllReq_HepB.Width = 0.5000001!
        '
        'lbl_11
        '
        Me.lbl_11.DataField = ""
        Me.lbl_11.Height = 0.1875!
        Me.lbl_11.HyperLink = Nothing
        Me.lbl_11.Left = 4.062!
        Me.lbl_11.Name = "lbl_11"
        Me.lbl_11.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_11.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_11.Text = "Fill in the number of students with:"
        Me.lbl_11.Top = 0.0620001!
        Me.lbl_11.Width = 2.562!
        '
        'txt_MedExempts
        '
        Me.txt_MedExempts.CanGrow = False
        Me.txt_MedExempts.DataField = ""
        Me.txt_MedExempts.DistinctField = ""
        Me.txt_MedExempts.Height = 0.1875!
        Me.txt_MedExempts.Left = 5.999!
        Me.txt_MedExempts.MultiLine = False
        Me.txt_MedExempts.Name = "txt_MedExempts"
        Me.txt_MedExempts.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MedExempts.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MedExempts.SummaryGroup = ""
        Me.txt_MedExempts.Text = "1,234"
        Me.txt_MedExempts.Top = 0.562!
        Me.txt_MedExempts.Width = 0.5!
        '
        'lbl_14
        '
        Me.lbl_14.DataField = ""
        Me.lbl_14.Height = 0.1875!
        Me.lbl_14.HyperLink = Nothing
        Me.lbl_14.Left = 4.062!
        Me.lbl_14.Name = "lbl_14"
        Me.lbl_14.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_14.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_14.Text = "Nonmedical exemptions:"
        Me.lbl_14.Top = 0.8010002!
        Me.lbl_14.Width = 1.625!
        '
        'txt_NonMedExempts
        '
        Me.txt_NonMedExempts.CanGrow = False
        Me.txt_NonMedExempts.DataField = ""
        Me.txt_NonMedExempts.DistinctField = ""
        Me.txt_NonMedExempts.Height = 0.1875!
        Me.txt_NonMedExempts.Left = 5.999!
        Me.txt_NonMedExempts.MultiLine = False
        Me.txt_NonMedExempts.Name = "txt_NonMedExempts"
        Me.txt_NonMedExempts.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedExempts.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedExempts.SummaryGroup = ""
        Me.txt_NonMedExempts.Text = "12,345"
        Me.txt_NonMedExempts.Top = 0.8010002!
        Me.txt_NonMedExempts.Width = 0.5!
        '
        'lbl_13
        '
        Me.lbl_13.DataField = ""
        Me.lbl_13.Height = 0.1875!
        Me.lbl_13.HyperLink = Nothing
        Me.lbl_13.Left = 4.062!
        Me.lbl_13.Name = "lbl_13"
        Me.lbl_13.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_13.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_13.Text = "Medical exemptions:"
        Me.lbl_13.Top = 0.562!
        Me.lbl_13.Width = 1.625!
        '
        'lbl_12
        '
        Me.lbl_12.DataField = ""
        Me.lbl_12.Height = 0.1875!
        Me.lbl_12.HyperLink = Nothing
        Me.lbl_12.Left = 4.062!
        Me.lbl_12.Name = "lbl_12"
        Me.lbl_12.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_12.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_12.Text = "No record:"
        Me.lbl_12.Top = 0.3120001!
        Me.lbl_12.Width = 1.625!
        '
        'txt_NoRecord
        '
        Me.txt_NoRecord.CanGrow = False
        Me.txt_NoRecord.DataField = ""
        Me.txt_NoRecord.DistinctField = ""
        Me.txt_NoRecord.Height = 0.1875!
        Me.txt_NoRecord.Left = 5.999!
        Me.txt_NoRecord.MultiLine = False
        Me.txt_NoRecord.Name = "txt_NoRecord"
        Me.txt_NoRecord.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NoRecord.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NoRecord.SummaryGroup = ""
        Me.txt_NoRecord.Text = "12,345"
        Me.txt_NoRecord.Top = 0.3120001!
        Me.txt_NoRecord.Width = 0.5!
        '
        'lbl_15
        '
        Me.lbl_15.DataField = ""
        Me.lbl_15.Height = 0.1875!
        Me.lbl_15.HyperLink = Nothing
        Me.lbl_15.Left = 4.249001!
        Me.lbl_15.Name = "lbl_15"
        Me.lbl_15.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_15.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_15.Text = "How many nonmedical exemptions are from:"
        Me.lbl_15.Top = 1.062!
        Me.lbl_15.Width = 1.625!
        '
        'lbl_16
        '
        Me.lbl_16.DataField = ""
        Me.lbl_16.Height = 0.1875!
        Me.lbl_16.HyperLink = Nothing
        Me.lbl_16.Left = 4.499!
        Me.lbl_16.Name = "lbl_16"
        Me.lbl_16.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_16.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_16.Text = "-- the online module"
        Me.lbl_16.Top = 1.312!
        Me.lbl_16.Width = 1.813!
        '
        'lbl_17
        '
        Me.lbl_17.DataField = ""
        Me.lbl_17.Height = 0.1875!
        Me.lbl_17.HyperLink = Nothing
        Me.lbl_17.Left = 4.499!
        Me.lbl_17.Name = "lbl_17"
        Me.lbl_17.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_17.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_17.Text = "-- a health care practitioner"
        Me.lbl_17.Top = 1.562!
        Me.lbl_17.Width = 1.813!
        '
        'txt_NonMed_Module
        '
        Me.txt_NonMed_Module.CanGrow = False
        Me.txt_NonMed_Module.DataField = ""
        Me.txt_NonMed_Module.DistinctField = ""
        Me.txt_NonMed_Module.Height = 0.1875!
        Me.txt_NonMed_Module.Left = 6.499!
        Me.txt_NonMed_Module.MultiLine = False
        Me.txt_NonMed_Module.Name = "txt_NonMed_Module"
        Me.txt_NonMed_Module.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMed_Module.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMed_Module.SummaryGroup = ""
        Me.txt_NonMed_Module.Text = "1,234"
        Me.txt_NonMed_Module.Top = 1.312!
        Me.txt_NonMed_Module.Width = 0.5!
        '
        'txt_NonMed_HCP
        '
        Me.txt_NonMed_HCP.CanGrow = False
        Me.txt_NonMed_HCP.DataField = ""
        Me.txt_NonMed_HCP.DistinctField = ""
        Me.txt_NonMed_HCP.Height = 0.1875!
        Me.txt_NonMed_HCP.Left = 6.499!
        Me.txt_NonMed_HCP.MultiLine = False
        Me.txt_NonMed_HCP.Name = "txt_NonMed_HCP"
        Me.txt_NonMed_HCP.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMed_HCP.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMed_HCP.SummaryGroup = ""
        Me.txt_NonMed_HCP.Text = "1,234"
        Me.txt_NonMed_HCP.Top = 1.562!
        Me.txt_NonMed_HCP.Width = 0.5!
        '
        'txt_NonMedEx_DTP
        '
        Me.txt_NonMedEx_DTP.CanGrow = False
        Me.txt_NonMedEx_DTP.DataField = ""
        Me.txt_NonMedEx_DTP.DistinctField = ""
        Me.txt_NonMedEx_DTP.Height = 0.1875!
        Me.txt_NonMedEx_DTP.Left = 4.937!
        Me.txt_NonMedEx_DTP.MultiLine = False
        Me.txt_NonMedEx_DTP.Name = "txt_NonMedEx_DTP"
        Me.txt_NonMedEx_DTP.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedEx_DTP.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedEx_DTP.SummaryGroup = ""
        Me.txt_NonMedEx_DTP.Text = "12,345"
        Me.txt_NonMedEx_DTP.Top = 2.249!
        Me.txt_NonMedEx_DTP.Width = 0.5000001!
        '
        'lbl_20
        '
        Me.lbl_20.DataField = ""
        Me.lbl_20.Height = 0.1875!
        Me.lbl_20.HyperLink = Nothing
        Me.lbl_20.Left = 4.062!
        Me.lbl_20.Name = "lbl_20"
        Me.lbl_20.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_20.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_20.Text = "Varicella"
        Me.lbl_20.Top = 2.5!
        Me.lbl_20.Width = 0.812!
        '
        'lbl_21
        '
        Me.lbl_21.DataField = ""
        Me.lbl_21.Height = 0.1875!
        Me.lbl_21.HyperLink = Nothing
        Me.lbl_21.Left = 4.062!
        Me.lbl_21.Name = "lbl_21"
        Me.lbl_21.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_21.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_21.Text = "Mumps"
        Me.lbl_21.Top = 2.75!
        Me.lbl_21.Width = 0.812!
        '
        'lbl_19
        '
        Me.lbl_19.DataField = ""
        Me.lbl_19.Height = 0.1875!
        Me.lbl_19.HyperLink = Nothing
        Me.lbl_19.Left = 4.062!
        Me.lbl_19.Name = "lbl_19"
        Me.lbl_19.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_19.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_19.Text = "D/T/P"
        Me.lbl_19.Top = 2.25!
        Me.lbl_19.Width = 0.812!
        '
        'txt_NonMedEx_Varicella
        '
        Me.txt_NonMedEx_Varicella.CanGrow = False
        Me.txt_NonMedEx_Varicella.DataField = ""
        Me.txt_NonMedEx_Varicella.DistinctField = ""
        Me.txt_NonMedEx_Varicella.Height = 0.1875!
        Me.txt_NonMedEx_Varicella.Left = 4.937!
        Me.txt_NonMedEx_Varicella.MultiLine = False
        Me.txt_NonMedEx_Varicella.Name = "txt_NonMedEx_Varicella"
        Me.txt_NonMedEx_Varicella.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedEx_Varicella.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedEx_Varicella.SummaryGroup = ""
        Me.txt_NonMedEx_Varicella.Text = "12,345"
        Me.txt_NonMedEx_Varicella.Top = 2.499!
        Me.txt_NonMedEx_Varicella.Width = 0.5000001!
        '
        'lbl_18
        '
        Me.lbl_18.DataField = ""
        Me.lbl_18.Height = 0.3125!
        Me.lbl_18.HyperLink = Nothing
        Me.lbl_18.Left = 4.062!
        Me.lbl_18.Name = "lbl_18"
        Me.lbl_18.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_18.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_18.Text = "Fill in the number of students with a nonmedical exemption for each vaccine"
        Me.lbl_18.Top = 1.875!
        Me.lbl_18.Width = 3.062!
        '
        'lbl_22
        '
        Me.lbl_22.DataField = ""
        Me.lbl_22.Height = 0.1875!
        Me.lbl_22.HyperLink = Nothing
        Me.lbl_22.Left = 5.748999!
        Me.lbl_22.Name = "lbl_22"
        Me.lbl_22.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_22.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_22.Text = "Polio"
        Me.lbl_22.Top = 2.25!
        Me.lbl_22.Width = 0.812!
        '
        'txt_NonMedEx_Polio
        '
        Me.txt_NonMedEx_Polio.CanGrow = False
        Me.txt_NonMedEx_Polio.DataField = ""
        Me.txt_NonMedEx_Polio.DistinctField = ""
        Me.txt_NonMedEx_Polio.Height = 0.1875!
        Me.txt_NonMedEx_Polio.Left = 6.623999!
        Me.txt_NonMedEx_Polio.MultiLine = False
        Me.txt_NonMedEx_Polio.Name = "txt_NonMedEx_Polio"
        Me.txt_NonMedEx_Polio.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedEx_Polio.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedEx_Polio.SummaryGroup = ""
        Me.txt_NonMedEx_Polio.Tag = ""
        Me.txt_NonMedEx_Polio.Text = "12,345"
        Me.txt_NonMedEx_Polio.Top = 2.25!
        Me.txt_NonMedEx_Polio.Width = 0.5000001!
        '
        'lbl_23
        '
        Me.lbl_23.DataField = ""
        Me.lbl_23.Height = 0.1875!
        Me.lbl_23.HyperLink = Nothing
        Me.lbl_23.Left = 5.748999!
        Me.lbl_23.Name = "lbl_23"
        Me.lbl_23.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_23.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_23.Text = "Measles"
        Me.lbl_23.Top = 2.499!
        Me.lbl_23.Width = 0.812!
        '
        'txt_NonMedEx_Measles
        '
        Me.txt_NonMedEx_Measles.CanGrow = False
        Me.txt_NonMedEx_Measles.DataField = ""
        Me.txt_NonMedEx_Measles.DistinctField = ""
        Me.txt_NonMedEx_Measles.Height = 0.1875!
        Me.txt_NonMedEx_Measles.Left = 6.623999!
        Me.txt_NonMedEx_Measles.MultiLine = False
        Me.txt_NonMedEx_Measles.Name = "txt_NonMedEx_Measles"
        Me.txt_NonMedEx_Measles.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedEx_Measles.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedEx_Measles.SummaryGroup = ""
        Me.txt_NonMedEx_Measles.Tag = ""
        Me.txt_NonMedEx_Measles.Text = "12,345"
        Me.txt_NonMedEx_Measles.Top = 2.499!
        Me.txt_NonMedEx_Measles.Width = 0.5000001!
        '
        'lbl_24
        '
        Me.lbl_24.DataField = ""
        Me.lbl_24.Height = 0.1875!
        Me.lbl_24.HyperLink = Nothing
        Me.lbl_24.Left = 5.748999!
        Me.lbl_24.Name = "lbl_24"
        Me.lbl_24.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_24.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_24.Text = "Rubella"
        Me.lbl_24.Top = 2.75!
        Me.lbl_24.Width = 0.812!
        '
        'txt_NonMedEx_Rubella
        '
        Me.txt_NonMedEx_Rubella.CanGrow = False
        Me.txt_NonMedEx_Rubella.DataField = ""
        Me.txt_NonMedEx_Rubella.DistinctField = ""
        Me.txt_NonMedEx_Rubella.Height = 0.1875!
        Me.txt_NonMedEx_Rubella.Left = 6.624001!
        Me.txt_NonMedEx_Rubella.MultiLine = False
        Me.txt_NonMedEx_Rubella.Name = "txt_NonMedEx_Rubella"
        Me.txt_NonMedEx_Rubella.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedEx_Rubella.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedEx_Rubella.SummaryGroup = ""
        Me.txt_NonMedEx_Rubella.Text = "12,345"
        Me.txt_NonMedEx_Rubella.Top = 2.75!
        Me.txt_NonMedEx_Rubella.Width = 0.5000001!
        '
        'txt_NonMedEx_Mumps
        '
        Me.txt_NonMedEx_Mumps.CanGrow = False
        Me.txt_NonMedEx_Mumps.DataField = ""
        Me.txt_NonMedEx_Mumps.DistinctField = ""
        Me.txt_NonMedEx_Mumps.Height = 0.1875!
        Me.txt_NonMedEx_Mumps.Left = 4.937002!
        Me.txt_NonMedEx_Mumps.MultiLine = False
        Me.txt_NonMedEx_Mumps.Name = "txt_NonMedEx_Mumps"
        Me.txt_NonMedEx_Mumps.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedEx_Mumps.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedEx_Mumps.SummaryGroup = ""
        Me.txt_NonMedEx_Mumps.Text = "12,345"
        Me.txt_NonMedEx_Mumps.Top = 2.749!
        Me.txt_NonMedEx_Mumps.Width = 0.5000001!
        '
        'txt_NonMedEx_HepA
        '
        Me.txt_NonMedEx_HepA.CanGrow = False
        Me.txt_NonMedEx_HepA.DataField = ""
        Me.txt_NonMedEx_HepA.DistinctField = ""
        Me.txt_NonMedEx_HepA.Height = 0.1875!
        Me.txt_NonMedEx_HepA.Left = 6.624001!
        Me.txt_NonMedEx_HepA.MultiLine = False
        Me.txt_NonMedEx_HepA.Name = "txt_NonMedEx_HepA"
        Me.txt_NonMedEx_HepA.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedEx_HepA.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedEx_HepA.SummaryGroup = ""
        Me.txt_NonMedEx_HepA.Text = "12,345"
        Me.txt_NonMedEx_HepA.Top = 3.0!
        Me.txt_NonMedEx_HepA.Width = 0.5000001!
        '
        'lbl_25
        '
        Me.lbl_25.DataField = ""
        Me.lbl_25.Height = 0.1875!
        Me.lbl_25.HyperLink = Nothing
        Me.lbl_25.Left = 4.062002!
        Me.lbl_25.Name = "lbl_25"
        Me.lbl_25.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_25.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_25.Text = "Hep B"
        Me.lbl_25.Top = 3.0!
        Me.lbl_25.Width = 0.812!
        '
        'txt_NonMedEx_HepB
        '
        Me.txt_NonMedEx_HepB.CanGrow = False
        Me.txt_NonMedEx_HepB.DataField = ""
        Me.txt_NonMedEx_HepB.DistinctField = ""
        Me.txt_NonMedEx_HepB.Height = 0.1875!
        Me.txt_NonMedEx_HepB.Left = 4.937002!
        Me.txt_NonMedEx_HepB.MultiLine = False
        Me.txt_NonMedEx_HepB.Name = "txt_NonMedEx_HepB"
        Me.txt_NonMedEx_HepB.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NonMedEx_HepB.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NonMedEx_HepB.SummaryGroup = ""
        Me.txt_NonMedEx_HepB.Text = "12,345"
        Me.txt_NonMedEx_HepB.Top = 2.999001!
        Me.txt_NonMedEx_HepB.Width = 0.5000001!
        '
        'lbl_26
        '
        Me.lbl_26.DataField = ""
        Me.lbl_26.Height = 0.1875!
        Me.lbl_26.HyperLink = Nothing
        Me.lbl_26.Left = 5.749001!
        Me.lbl_26.Name = "lbl_26"
        Me.lbl_26.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_26.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_26.Text = "Hep A"
        Me.lbl_26.Top = 3.0!
        Me.lbl_26.Width = 0.812!
        '
        'lbl_27
        '
        Me.lbl_27.DataField = ""
        Me.lbl_27.Height = 0.5!
        Me.lbl_27.HyperLink = Nothing
        Me.lbl_27.Left = 4.062!
        Me.lbl_27.Name = "lbl_27"
        Me.lbl_27.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_27.Style = "color: Black; ddo-char-set: 0"
        Me.lbl_27.Text = "Number of students with a nonmedical exemption for all the vaccines required for " &
    "their grade"
        Me.lbl_27.Top = 3.312!
        Me.lbl_27.Width = 2.687!
        '
        'txt_AllNonMedExempts
        '
        Me.txt_AllNonMedExempts.CanGrow = False
        Me.txt_AllNonMedExempts.DataField = ""
        Me.txt_AllNonMedExempts.DistinctField = ""
        Me.txt_AllNonMedExempts.Height = 0.1875!
        Me.txt_AllNonMedExempts.Left = 6.833001!
        Me.txt_AllNonMedExempts.MultiLine = False
        Me.txt_AllNonMedExempts.Name = "txt_AllNonMedExempts"
        Me.txt_AllNonMedExempts.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AllNonMedExempts.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AllNonMedExempts.SummaryGroup = ""
        Me.txt_AllNonMedExempts.Text = "12,345"
        Me.txt_AllNonMedExempts.Top = 3.312!
        Me.txt_AllNonMedExempts.Width = 0.4999998!
        '
        'PageBreak1
        '
        Me.PageBreak1.Height = 0.2!
        Me.PageBreak1.Left = 0.0!
        Me.PageBreak1.Name = "PageBreak1"
        Me.PageBreak1.Size = New System.Drawing.SizeF(6.5!, 0.2!)
        Me.PageBreak1.Top = 3.812!
        Me.PageBreak1.Width = 6.5!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.062!
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label1.Style = "color: Black; ddo-char-set: 0"
        Me.Label1.Text = "Immunization and Exemption Rates: K-12"
        Me.Label1.Top = 3.937!
        Me.Label1.Width = 3.125!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.062!
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label2.Style = "color: Black; ddo-char-set: 0"
        Me.Label2.Text = "DTap/Tdap"
        Me.Label2.Top = 4.26!
        Me.Label2.Width = 1.937!
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0.06200004!
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label3.Style = "color: Black; ddo-char-set: 0"
        Me.Label3.Text = "Polio"
        Me.Label3.Top = 4.5!
        Me.Label3.Width = 1.937!
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 0.06200004!
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label4.Style = "color: Black; ddo-char-set: 0"
        Me.Label4.Text = "Varicella"
        Me.Label4.Top = 4.75!
        Me.Label4.Width = 1.937!
        '
        'Label5
        '
        Me.Label5.Height = 0.1875!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 0.06200004!
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label5.Style = "color: Black; ddo-char-set: 0"
        Me.Label5.Text = "Measles"
        Me.Label5.Top = 5.0!
        Me.Label5.Width = 1.937!
        '
        'Label6
        '
        Me.Label6.Height = 0.1875!
        Me.Label6.HyperLink = Nothing
        Me.Label6.Left = 0.06200004!
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label6.Style = "color: Black; ddo-char-set: 0"
        Me.Label6.Text = "Mumps"
        Me.Label6.Top = 5.248!
        Me.Label6.Width = 1.937!
        '
        'Label7
        '
        Me.Label7.Height = 0.1875!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 0.06200004!
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label7.Style = "color: Black; ddo-char-set: 0"
        Me.Label7.Text = "Rubella"
        Me.Label7.Top = 5.5!
        Me.Label7.Width = 1.937!
        '
        'Label8
        '
        Me.Label8.Height = 0.1875!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 0.06200004!
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label8.Style = "color: Black; ddo-char-set: 0"
        Me.Label8.Text = "Hep B"
        Me.Label8.Top = 5.748!
        Me.Label8.Width = 1.937!
        '
        'Label9
        '
        Me.Label9.Height = 0.1875!
        Me.Label9.HyperLink = Nothing
        Me.Label9.Left = 0.06200004!
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label9.Style = "color: Black; ddo-char-set: 0"
        Me.Label9.Text = "Hep A"
        Me.Label9.Top = 6.0!
        Me.Label9.Width = 1.937!
        '
        'Label10
        '
        Me.Label10.Height = 0.1875!
        Me.Label10.HyperLink = Nothing
        Me.Label10.Left = 0.06200004!
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label10.Style = "color: Black; ddo-char-set: 0"
        Me.Label10.Text = "All vaccines"
        Me.Label10.Top = 6.25!
        Me.Label10.Width = 1.937!
        '
        'Label11
        '
        Me.Label11.Height = 0.1875!
        Me.Label11.HyperLink = Nothing
        Me.Label11.Left = 0.06200004!
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label11.Style = "color: Black; ddo-char-set: 0"
        Me.Label11.Text = "Number of children at the school**"
        Me.Label11.Top = 6.562!
        Me.Label11.Width = 2.313!
        '
        'Label12
        '
        Me.Label12.Height = 0.1875!
        Me.Label12.HyperLink = Nothing
        Me.Label12.Left = 0.06200004!
        Me.Label12.Name = "Label12"
        Me.Label12.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label12.Style = "color: Black; ddo-char-set: 0"
        Me.Label12.Text = "% of children with no immunization or exemption record:"
        Me.Label12.Top = 6.812!
        Me.Label12.Width = 3.625!
        '
        'Label13
        '
        Me.Label13.Height = 0.1875!
        Me.Label13.HyperLink = Nothing
        Me.Label13.Left = 0.06200004!
        Me.Label13.Name = "Label13"
        Me.Label13.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label13.Style = "color: Black; ddo-char-set: 0"
        Me.Label13.Text = "% of children with a medical exemption to one/more vaccine:"
        Me.Label13.Top = 7.061!
        Me.Label13.Width = 3.838!
        '
        'Label14
        '
        Me.Label14.Height = 0.5!
        Me.Label14.HyperLink = Nothing
        Me.Label14.Left = 0.06200004!
        Me.Label14.Name = "Label14"
        Me.Label14.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label14.Style = "color: Black; ddo-char-set: 0"
        Me.Label14.Text = resources.GetString("Label14.Text")
        Me.Label14.Top = 7.375!
        Me.Label14.Width = 7.271!
        '
        'Label15
        '
        Me.Label15.Height = 0.1875!
        Me.Label15.HyperLink = Nothing
        Me.Label15.Left = 0.062!
        Me.Label15.Name = "Label15"
        Me.Label15.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label15.Style = "color: Black; ddo-char-set: 0"
        Me.Label15.Text = "**There is /are also"
        Me.Label15.Top = 7.875!
        Me.Label15.Width = 1.937!
        '
        'Label16
        '
        Me.Label16.Height = 0.1875!
        Me.Label16.HyperLink = Nothing
        Me.Label16.Left = 3.365!
        Me.Label16.Name = "Label16"
        Me.Label16.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label16.Style = "color: Black; ddo-char-set: 0"
        Me.Label16.Text = "Percent vaccinated*"
        Me.Label16.Top = 4.073!
        Me.Label16.Width = 1.375!
        '
        'Label17
        '
        Me.Label17.Height = 0.3639998!
        Me.Label17.HyperLink = Nothing
        Me.Label17.Left = 4.812!
        Me.Label17.Name = "Label17"
        Me.Label17.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label17.Style = "color: Black; ddo-char-set: 0"
        Me.Label17.Text = "Percent missing one or more doses because of a nonmedical exemption*"
        Me.Label17.Top = 3.896!
        Me.Label17.Width = 2.521!
        '
        'Label18
        '
        Me.Label18.Height = 0.375!
        Me.Label18.HyperLink = Nothing
        Me.Label18.Left = 1.5!
        Me.Label18.Name = "Label18"
        Me.Label18.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label18.Style = "color: Black; ddo-char-set: 0"
        Me.Label18.Text = "child(ren) enrolled for whom immunizations are not required to be reported because" &
    " their records are tracked by another site or they attend fewer than 5 days per " &
    "year."
        Me.Label18.Top = 7.875!
        Me.Label18.Width = 5.833!
        '
        'txt_PercentVacc_DTP
        '
        Me.txt_PercentVacc_DTP.CanGrow = False
        Me.txt_PercentVacc_DTP.DistinctField = ""
        Me.txt_PercentVacc_DTP.Height = 0.1875!
        Me.txt_PercentVacc_DTP.Left = 3.999!
        Me.txt_PercentVacc_DTP.MultiLine = False
        Me.txt_PercentVacc_DTP.Name = "txt_PercentVacc_DTP"
        Me.txt_PercentVacc_DTP.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_DTP.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_DTP.SummaryGroup = ""
        Me.txt_PercentVacc_DTP.Text = "12,345"
        Me.txt_PercentVacc_DTP.Top = 4.261!
        Me.txt_PercentVacc_DTP.Width = 0.4999998!
        '
        'txt_PercentVacc_Polio
        '
        Me.txt_PercentVacc_Polio.CanGrow = False
        Me.txt_PercentVacc_Polio.DistinctField = ""
        Me.txt_PercentVacc_Polio.Height = 0.1875!
        Me.txt_PercentVacc_Polio.Left = 3.999!
        Me.txt_PercentVacc_Polio.MultiLine = False
        Me.txt_PercentVacc_Polio.Name = "txt_PercentVacc_Polio"
        Me.txt_PercentVacc_Polio.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_Polio.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_Polio.SummaryGroup = ""
        Me.txt_PercentVacc_Polio.Text = "12,345"
        Me.txt_PercentVacc_Polio.Top = 4.5!
        Me.txt_PercentVacc_Polio.Width = 0.4999998!
        '
        'txt_PercentVacc_Varicella
        '
        Me.txt_PercentVacc_Varicella.CanGrow = False
        Me.txt_PercentVacc_Varicella.DistinctField = ""
        Me.txt_PercentVacc_Varicella.Height = 0.1875!
        Me.txt_PercentVacc_Varicella.Left = 3.999!
        Me.txt_PercentVacc_Varicella.MultiLine = False
        Me.txt_PercentVacc_Varicella.Name = "txt_PercentVacc_Varicella"
        Me.txt_PercentVacc_Varicella.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_Varicella.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_Varicella.SummaryGroup = ""
        Me.txt_PercentVacc_Varicella.Text = "12,345"
        Me.txt_PercentVacc_Varicella.Top = 4.75!
        Me.txt_PercentVacc_Varicella.Width = 0.4999998!
        '
        'txt_PercentVacc_Measles
        '
        Me.txt_PercentVacc_Measles.CanGrow = False
        Me.txt_PercentVacc_Measles.DistinctField = ""
        Me.txt_PercentVacc_Measles.Height = 0.1875!
        Me.txt_PercentVacc_Measles.Left = 3.999!
        Me.txt_PercentVacc_Measles.MultiLine = False
        Me.txt_PercentVacc_Measles.Name = "txt_PercentVacc_Measles"
        Me.txt_PercentVacc_Measles.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_Measles.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_Measles.SummaryGroup = ""
        Me.txt_PercentVacc_Measles.Text = "12,345"
        Me.txt_PercentVacc_Measles.Top = 5.0!
        Me.txt_PercentVacc_Measles.Width = 0.4999998!
        '
        'txt_PercentVacc_Mumps
        '
        Me.txt_PercentVacc_Mumps.CanGrow = False
        Me.txt_PercentVacc_Mumps.DistinctField = ""
        Me.txt_PercentVacc_Mumps.Height = 0.1875!
        Me.txt_PercentVacc_Mumps.Left = 3.999!
        Me.txt_PercentVacc_Mumps.MultiLine = False
        Me.txt_PercentVacc_Mumps.Name = "txt_PercentVacc_Mumps"
        Me.txt_PercentVacc_Mumps.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_Mumps.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_Mumps.SummaryGroup = ""
        Me.txt_PercentVacc_Mumps.Text = "12,345"
        Me.txt_PercentVacc_Mumps.Top = 5.248!
        Me.txt_PercentVacc_Mumps.Width = 0.4999998!
        '
        'txt_PercentVacc_Rubella
        '
        Me.txt_PercentVacc_Rubella.CanGrow = False
        Me.txt_PercentVacc_Rubella.DistinctField = ""
        Me.txt_PercentVacc_Rubella.Height = 0.1875!
        Me.txt_PercentVacc_Rubella.Left = 3.999!
        Me.txt_PercentVacc_Rubella.MultiLine = False
        Me.txt_PercentVacc_Rubella.Name = "txt_PercentVacc_Rubella"
        Me.txt_PercentVacc_Rubella.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_Rubella.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_Rubella.SummaryGroup = ""
        Me.txt_PercentVacc_Rubella.Text = "12,345"
        Me.txt_PercentVacc_Rubella.Top = 5.5!
        Me.txt_PercentVacc_Rubella.Width = 0.4999998!
        '
        'txt_PercentVacc_HepB
        '
        Me.txt_PercentVacc_HepB.CanGrow = False
        Me.txt_PercentVacc_HepB.DistinctField = ""
        Me.txt_PercentVacc_HepB.Height = 0.1875!
        Me.txt_PercentVacc_HepB.Left = 3.999!
        Me.txt_PercentVacc_HepB.MultiLine = False
        Me.txt_PercentVacc_HepB.Name = "txt_PercentVacc_HepB"
        Me.txt_PercentVacc_HepB.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_HepB.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_HepB.SummaryGroup = ""
        Me.txt_PercentVacc_HepB.Text = "12,345"
        Me.txt_PercentVacc_HepB.Top = 5.748!
        Me.txt_PercentVacc_HepB.Width = 0.4999998!
        '
        'txt_PercentVacc_HepA
        '
        Me.txt_PercentVacc_HepA.CanGrow = False
        Me.txt_PercentVacc_HepA.DistinctField = ""
        Me.txt_PercentVacc_HepA.Height = 0.1875!
        Me.txt_PercentVacc_HepA.Left = 3.999!
        Me.txt_PercentVacc_HepA.MultiLine = False
        Me.txt_PercentVacc_HepA.Name = "txt_PercentVacc_HepA"
        Me.txt_PercentVacc_HepA.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_HepA.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_HepA.SummaryGroup = ""
        Me.txt_PercentVacc_HepA.Text = "12,345"
        Me.txt_PercentVacc_HepA.Top = 6.0!
        Me.txt_PercentVacc_HepA.Width = 0.4999998!
        '
        'txt_PercentVacc_All
        '
        Me.txt_PercentVacc_All.CanGrow = False
        Me.txt_PercentVacc_All.DistinctField = ""
        Me.txt_PercentVacc_All.Height = 0.1875!
        Me.txt_PercentVacc_All.Left = 3.999!
        Me.txt_PercentVacc_All.MultiLine = False
        Me.txt_PercentVacc_All.Name = "txt_PercentVacc_All"
        Me.txt_PercentVacc_All.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentVacc_All.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentVacc_All.SummaryGroup = ""
        Me.txt_PercentVacc_All.Text = "12,345"
        Me.txt_PercentVacc_All.Top = 6.25!
        Me.txt_PercentVacc_All.Width = 0.4999998!
        '
        'txt_AdjEnrollment2
        '
        Me.txt_AdjEnrollment2.CanGrow = False
        Me.txt_AdjEnrollment2.DistinctField = ""
        Me.txt_AdjEnrollment2.Height = 0.1875!
        Me.txt_AdjEnrollment2.Left = 3.999!
        Me.txt_AdjEnrollment2.MultiLine = False
        Me.txt_AdjEnrollment2.Name = "txt_AdjEnrollment2"
        Me.txt_AdjEnrollment2.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_AdjEnrollment2.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_AdjEnrollment2.SummaryGroup = ""
        Me.txt_AdjEnrollment2.Text = "12,345"
        Me.txt_AdjEnrollment2.Top = 6.562!
        Me.txt_AdjEnrollment2.Width = 0.4999998!
        '
        'txt_PercentNoImm
        '
        Me.txt_PercentNoImm.CanGrow = False
        Me.txt_PercentNoImm.DistinctField = ""
        Me.txt_PercentNoImm.Height = 0.1875!
        Me.txt_PercentNoImm.Left = 3.999!
        Me.txt_PercentNoImm.MultiLine = False
        Me.txt_PercentNoImm.Name = "txt_PercentNoImm"
        Me.txt_PercentNoImm.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentNoImm.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentNoImm.SummaryGroup = ""
        Me.txt_PercentNoImm.Text = "12,345"
        Me.txt_PercentNoImm.Top = 6.812!
        Me.txt_PercentNoImm.Width = 0.4999998!
        '
        'txt_PercentMedical
        '
        Me.txt_PercentMedical.CanGrow = False
        Me.txt_PercentMedical.DistinctField = ""
        Me.txt_PercentMedical.Height = 0.1875!
        Me.txt_PercentMedical.Left = 3.999!
        Me.txt_PercentMedical.MultiLine = False
        Me.txt_PercentMedical.Name = "txt_PercentMedical"
        Me.txt_PercentMedical.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_PercentMedical.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_PercentMedical.SummaryGroup = ""
        Me.txt_PercentMedical.Text = "12,345"
        Me.txt_PercentMedical.Top = 7.061!
        Me.txt_PercentMedical.Width = 0.4999998!
        '
        'txt_NotCounted
        '
        Me.txt_NotCounted.CanGrow = False
        Me.txt_NotCounted.DistinctField = ""
        Me.txt_NotCounted.Height = 0.1875!
        Me.txt_NotCounted.Left = 1.25!
        Me.txt_NotCounted.MultiLine = False
        Me.txt_NotCounted.Name = "txt_NotCounted"
        Me.txt_NotCounted.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_NotCounted.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_NotCounted.SummaryGroup = ""
        Me.txt_NotCounted.Text = "0"
        Me.txt_NotCounted.Top = 7.875!
        Me.txt_NotCounted.Width = 0.1870001!
        '
        'txt_MissingAllVaccs
        '
        Me.txt_MissingAllVaccs.CanGrow = False
        Me.txt_MissingAllVaccs.DistinctField = ""
        Me.txt_MissingAllVaccs.Height = 0.1875!
        Me.txt_MissingAllVaccs.Left = 5.75!
        Me.txt_MissingAllVaccs.MultiLine = False
        Me.txt_MissingAllVaccs.Name = "txt_MissingAllVaccs"
        Me.txt_MissingAllVaccs.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingAllVaccs.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingAllVaccs.SummaryGroup = ""
        Me.txt_MissingAllVaccs.Text = "12,345"
        Me.txt_MissingAllVaccs.Top = 6.25!
        Me.txt_MissingAllVaccs.Width = 0.4999998!
        '
        'txt_MissingHepA
        '
        Me.txt_MissingHepA.CanGrow = False
        Me.txt_MissingHepA.DistinctField = ""
        Me.txt_MissingHepA.Height = 0.1875!
        Me.txt_MissingHepA.Left = 5.749!
        Me.txt_MissingHepA.MultiLine = False
        Me.txt_MissingHepA.Name = "txt_MissingHepA"
        Me.txt_MissingHepA.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingHepA.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingHepA.SummaryGroup = ""
        Me.txt_MissingHepA.Text = "12,345"
        Me.txt_MissingHepA.Top = 6.0!
        Me.txt_MissingHepA.Width = 0.4999998!
        '
        'txt_MissingHepB
        '
        Me.txt_MissingHepB.CanGrow = False
        Me.txt_MissingHepB.DistinctField = ""
        Me.txt_MissingHepB.Height = 0.1875!
        Me.txt_MissingHepB.Left = 5.749!
        Me.txt_MissingHepB.MultiLine = False
        Me.txt_MissingHepB.Name = "txt_MissingHepB"
        Me.txt_MissingHepB.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingHepB.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingHepB.SummaryGroup = ""
        Me.txt_MissingHepB.Text = "12,345"
        Me.txt_MissingHepB.Top = 5.748!
        Me.txt_MissingHepB.Width = 0.4999998!
        '
        'txt_MissingRubella
        '
        Me.txt_MissingRubella.CanGrow = False
        Me.txt_MissingRubella.DistinctField = ""
        Me.txt_MissingRubella.Height = 0.1875!
        Me.txt_MissingRubella.Left = 5.749!
        Me.txt_MissingRubella.MultiLine = False
        Me.txt_MissingRubella.Name = "txt_MissingRubella"
        Me.txt_MissingRubella.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingRubella.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingRubella.SummaryGroup = ""
        Me.txt_MissingRubella.Text = "12,345"
        Me.txt_MissingRubella.Top = 5.5!
        Me.txt_MissingRubella.Width = 0.4999998!
        '
        'txt_MissingMumps
        '
        Me.txt_MissingMumps.CanGrow = False
        Me.txt_MissingMumps.DistinctField = ""
        Me.txt_MissingMumps.Height = 0.1875!
        Me.txt_MissingMumps.Left = 5.749!
        Me.txt_MissingMumps.MultiLine = False
        Me.txt_MissingMumps.Name = "txt_MissingMumps"
        Me.txt_MissingMumps.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingMumps.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingMumps.SummaryGroup = ""
        Me.txt_MissingMumps.Text = "12,345"
        Me.txt_MissingMumps.Top = 5.248!
        Me.txt_MissingMumps.Width = 0.4999998!
        '
        'txt_MissingMeasles
        '
        Me.txt_MissingMeasles.CanGrow = False
        Me.txt_MissingMeasles.DistinctField = ""
        Me.txt_MissingMeasles.Height = 0.1875!
        Me.txt_MissingMeasles.Left = 5.749!
        Me.txt_MissingMeasles.MultiLine = False
        Me.txt_MissingMeasles.Name = "txt_MissingMeasles"
        Me.txt_MissingMeasles.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingMeasles.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingMeasles.SummaryGroup = ""
        Me.txt_MissingMeasles.Text = "12,345"
        Me.txt_MissingMeasles.Top = 5.0!
        Me.txt_MissingMeasles.Width = 0.4999998!
        '
        'txt_MissingVaricella
        '
        Me.txt_MissingVaricella.CanGrow = False
        Me.txt_MissingVaricella.DistinctField = ""
        Me.txt_MissingVaricella.Height = 0.1875!
        Me.txt_MissingVaricella.Left = 5.749!
        Me.txt_MissingVaricella.MultiLine = False
        Me.txt_MissingVaricella.Name = "txt_MissingVaricella"
        Me.txt_MissingVaricella.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingVaricella.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingVaricella.SummaryGroup = ""
        Me.txt_MissingVaricella.Text = "12,345"
        Me.txt_MissingVaricella.Top = 4.75!
        Me.txt_MissingVaricella.Width = 0.4999998!
        '
        'txt_MissingPolio
        '
        Me.txt_MissingPolio.CanGrow = False
        Me.txt_MissingPolio.DistinctField = ""
        Me.txt_MissingPolio.Height = 0.1875!
        Me.txt_MissingPolio.Left = 5.749!
        Me.txt_MissingPolio.MultiLine = False
        Me.txt_MissingPolio.Name = "txt_MissingPolio"
        Me.txt_MissingPolio.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingPolio.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingPolio.SummaryGroup = ""
        Me.txt_MissingPolio.Text = "12,345"
        Me.txt_MissingPolio.Top = 4.5!
        Me.txt_MissingPolio.Width = 0.4999998!
        '
        'txt_MissingDTP
        '
        Me.txt_MissingDTP.CanGrow = False
        Me.txt_MissingDTP.DistinctField = ""
        Me.txt_MissingDTP.Height = 0.1875!
        Me.txt_MissingDTP.Left = 5.749!
        Me.txt_MissingDTP.MultiLine = False
        Me.txt_MissingDTP.Name = "txt_MissingDTP"
        Me.txt_MissingDTP.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.txt_MissingDTP.Style = "color: Black; font-size: 9pt; font-weight: normal; text-align: right; text-decor" &
    "ation: none; white-space: nowrap; ddo-char-set: 0; ddo-shrink-to-fit: none; ddo-" &
    "wrap-mode: nowrap"
        Me.txt_MissingDTP.SummaryGroup = ""
        Me.txt_MissingDTP.Text = "12,345"
        Me.txt_MissingDTP.Top = 4.261!
        Me.txt_MissingDTP.Width = 0.4999998!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.2604165!
        Me.PageFooter.Name = "PageFooter"
        '
        'GroupHdr
        '
        Me.GroupHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_10, Me.Label19, Me.Label20})
        Me.GroupHdr.Name = "GroupHdr"
        '
        'lbl_10
        '
        Me.lbl_10.DataField = ""
        Me.lbl_10.Height = 0.1875!
        Me.lbl_10.HyperLink = Nothing
        Me.lbl_10.Left = 0.125!
        Me.lbl_10.Name = "lbl_10"
        Me.lbl_10.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.lbl_10.Style = "color: Black; font-weight: bold; ddo-char-set: 0"
        Me.lbl_10.Text = "H.  All students enrolled at this school in grades K-12"
        Me.lbl_10.Top = 0.0!
        Me.lbl_10.Width = 4.5!
        '
        'GroupFtr
        '
        Me.GroupFtr.Height = 0.01041658!
        Me.GroupFtr.Name = "GroupFtr"
        '
        'Label19
        '
        Me.Label19.Height = 0.1875!
        Me.Label19.HyperLink = Nothing
        Me.Label19.Left = 4.687!
        Me.Label19.Name = "Label19"
        Me.Label19.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label19.Style = "color: Black; text-align: right; ddo-char-set: 0"
        Me.Label19.Text = "Assessment date:"
        Me.Label19.Top = 0.0!
        Me.Label19.Width = 1.187!
        '
        'Label20
        '
        Me.Label20.Height = 0.1875!
        Me.Label20.HyperLink = Nothing
        Me.Label20.Left = 5.937!
        Me.Label20.Name = "Label20"
        Me.Label20.Padding = New GrapeCity.ActiveReports.PaddingEx(0, 0, 0, 0)
        Me.Label20.Style = "color: Black; text-align: left; ddo-char-set: 0"
        Me.Label20.Text = "9/18/23"
        Me.Label20.Top = 0.0!
        Me.Label20.Width = 0.9790001!
        '
        'RptOregon_SecH
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Right = 0.75!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFtr)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
            "ont-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_GradesServed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Total_Enrollment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudsNotCounted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AdjustedEnrollment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Studs_K_7_HepA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudsWithAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AllReq_DTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AllReq_Varicella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AllReq_Measles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AllReq_Polio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AllReq_MMR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AllReq_HepB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MedExempts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedExempts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMed_Module, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMed_HCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedEx_DTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedEx_Varicella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedEx_Polio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedEx_Measles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedEx_Rubella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedEx_Mumps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedEx_HepA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMedEx_HepB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AllNonMedExempts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_DTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_Polio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_Varicella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_Measles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_Mumps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_Rubella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_HepB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_HepA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentVacc_All, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AdjEnrollment2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentNoImm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PercentMedical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotCounted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingAllVaccs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingHepA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingHepB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingRubella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingMumps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingMeasles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingVaricella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingPolio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MissingDTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
