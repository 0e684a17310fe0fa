<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptImpAss_AttRes
    Inherits NABaseSubRpt

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptImpAss_AttRes))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_01 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_02 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_EyelidTremors_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_EyelidTremors_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_03 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_04 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_SwaySide2Side_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_SwaySide2Side_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_SwayFront2Back_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_BodyTremors_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_BodyTremors_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_05 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_06 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_SwayFront2Back_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_SwayCircular_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_07 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_08 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_SwayCircular_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_09 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_30SecEstimate = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_LegStandSwaying = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_LegStandUsesArms = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_LegStandHops = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_LegStandFootDown = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_AtRisk_Attention_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_AtRisk_Attention_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_AtRisk_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MedicallyStable_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_AtRisk_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MedicallyStable_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_19 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_22 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_ClinicalNotes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_21 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NasalInspect = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_20 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_TongueInspect = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_25 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_FinalPulse = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_26 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Respirations = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_BP = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_27 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_28 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Temperature = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_AtRisk_Clinical_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_AtRisk_Clinical_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_29 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line3 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.txt_SwaySide2Side_Dist = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_SwayFront2Back_Dist = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_SwayCircular_Dist = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_30 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_31 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_32 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_33 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_SeenBy = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_35 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_VisitResults = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_TimeOut = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_ReleasedTo = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_EyelidTremors_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_EyelidTremors_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SwaySide2Side_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SwaySide2Side_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SwayFront2Back_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_BodyTremors_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_BodyTremors_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SwayFront2Back_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SwayCircular_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SwayCircular_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_30SecEstimate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_LegStandSwaying, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_LegStandUsesArms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_LegStandHops, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_LegStandFootDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AtRisk_Attention_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AtRisk_Attention_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AtRisk_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_MedicallyStable_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AtRisk_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_MedicallyStable_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ClinicalNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NasalInspect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TongueInspect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_FinalPulse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Respirations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Temperature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AtRisk_Clinical_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AtRisk_Clinical_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_SwaySide2Side_Dist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_SwayFront2Back_Dist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_SwayCircular_Dist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_SeenBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_VisitResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_TimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_ReleasedTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_01, Me.lbl_02, Me.chk_EyelidTremors_0, Me.chk_EyelidTremors_1, Me.lbl_03, Me.lbl_04, Me.chk_SwaySide2Side_0, Me.chk_SwaySide2Side_1, Me.chk_SwayFront2Back_0, Me.chk_BodyTremors_0, Me.chk_BodyTremors_1, Me.lbl_05, Me.lbl_06, Me.chk_SwayFront2Back_1, Me.chk_SwayCircular_0, Me.lbl_07, Me.lbl_08, Me.chk_SwayCircular_1, Me.lbl_09, Me.lbl_10, Me.txt_30SecEstimate, Me.lbl_11, Me.txt_LegStandSwaying, Me.lbl_12, Me.txt_LegStandUsesArms, Me.lbl_13, Me.txt_LegStandHops, Me.lbl_14, Me.txt_LegStandFootDown, Me.chk_AtRisk_Attention_0, Me.chk_AtRisk_Attention_1, Me.lbl_15, Me.lbl_16, Me.lbl_17, Me.lbl_18, Me.chk_AtRisk_1, Me.chk_MedicallyStable_1, Me.chk_AtRisk_0, Me.chk_MedicallyStable_0, Me.lbl_19, Me.lbl_22, Me.txt_ClinicalNotes, Me.lbl_21, Me.txt_NasalInspect, Me.lbl_20, Me.txt_TongueInspect, Me.lbl_25, Me.txt_FinalPulse, Me.lbl_26, Me.txt_Respirations, Me.txt_BP, Me.lbl_27, Me.lbl_28, Me.txt_Temperature, Me.chk_AtRisk_Clinical_0, Me.chk_AtRisk_Clinical_1, Me.lbl_29, Me.Line1, Me.Line2, Me.Line3, Me.txt_SwaySide2Side_Dist, Me.txt_SwayFront2Back_Dist, Me.txt_SwayCircular_Dist, Me.lbl_30, Me.lbl_31, Me.lbl_32, Me.lbl_33, Me.txt_SeenBy, Me.lbl_35, Me.txt_VisitResults, Me.Label1, Me.lbl_TimeOut, Me.Label2, Me.lbl_ReleasedTo})
        Me.Detail.Height = 5.374499!
        Me.Detail.Name = "Detail"
        '
        'lbl_01
        '
        Me.lbl_01.Height = 0.1875!
        Me.lbl_01.HyperLink = Nothing
        Me.lbl_01.Left = 0.062!
        Me.lbl_01.MultiLine = False
        Me.lbl_01.Name = "lbl_01"
        Me.lbl_01.Style = "font-weight: bold; text-align: center; vertical-align: middle"
        Me.lbl_01.Text = "Romberg Balance"
        Me.lbl_01.Top = 0.125!
        Me.lbl_01.Width = 7.249!
        '
        'lbl_02
        '
        Me.lbl_02.Height = 0.5620001!
        Me.lbl_02.HyperLink = Nothing
        Me.lbl_02.Left = 3.72529E-09!
        Me.lbl_02.Name = "lbl_02"
        Me.lbl_02.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_02.Text = resources.GetString("lbl_02.Text")
        Me.lbl_02.Top = 0.313!
        Me.lbl_02.Width = 7.340501!
        '
        'chk_EyelidTremors_0
        '
        Me.chk_EyelidTremors_0.Height = 0.2!
        Me.chk_EyelidTremors_0.Left = 2.062!
        Me.chk_EyelidTremors_0.Name = "chk_EyelidTremors_0"
        Me.chk_EyelidTremors_0.Style = ""
        Me.chk_EyelidTremors_0.Text = "No"
        Me.chk_EyelidTremors_0.Top = 0.875!
        Me.chk_EyelidTremors_0.Width = 0.4279997!
        '
        'chk_EyelidTremors_1
        '
        Me.chk_EyelidTremors_1.Height = 0.2!
        Me.chk_EyelidTremors_1.Left = 1.437!
        Me.chk_EyelidTremors_1.Name = "chk_EyelidTremors_1"
        Me.chk_EyelidTremors_1.Style = ""
        Me.chk_EyelidTremors_1.Text = "Yes"
        Me.chk_EyelidTremors_1.Top = 0.875!
        Me.chk_EyelidTremors_1.Width = 0.6250001!
        '
        'lbl_03
        '
        Me.lbl_03.Height = 0.1875!
        Me.lbl_03.HyperLink = Nothing
        Me.lbl_03.Left = 0.06200004!
        Me.lbl_03.MultiLine = False
        Me.lbl_03.Name = "lbl_03"
        Me.lbl_03.Style = "text-align: left; vertical-align: middle"
        Me.lbl_03.Text = "Eyelid tremors:"
        Me.lbl_03.Top = 0.875!
        Me.lbl_03.Width = 1.187!
        '
        'lbl_04
        '
        Me.lbl_04.Height = 0.1875!
        Me.lbl_04.HyperLink = Nothing
        Me.lbl_04.Left = 3.062!
        Me.lbl_04.MultiLine = False
        Me.lbl_04.Name = "lbl_04"
        Me.lbl_04.Style = "text-align: left; vertical-align: middle"
        Me.lbl_04.Text = "Side to side swaying:"
        Me.lbl_04.Top = 0.8750001!
        Me.lbl_04.Width = 1.438!
        '
        'chk_SwaySide2Side_0
        '
        Me.chk_SwaySide2Side_0.Height = 0.2!
        Me.chk_SwaySide2Side_0.Left = 5.437!
        Me.chk_SwaySide2Side_0.Name = "chk_SwaySide2Side_0"
        Me.chk_SwaySide2Side_0.Style = ""
        Me.chk_SwaySide2Side_0.Text = "No"
        Me.chk_SwaySide2Side_0.Top = 0.8750001!
        Me.chk_SwaySide2Side_0.Width = 0.4999998!
        '
        'chk_SwaySide2Side_1
        '
        Me.chk_SwaySide2Side_1.Height = 0.2!
        Me.chk_SwaySide2Side_1.Left = 4.687!
        Me.chk_SwaySide2Side_1.Name = "chk_SwaySide2Side_1"
        Me.chk_SwaySide2Side_1.Style = ""
        Me.chk_SwaySide2Side_1.Text = "Yes"
        Me.chk_SwaySide2Side_1.Top = 0.8750001!
        Me.chk_SwaySide2Side_1.Width = 0.625!
        '
        'chk_SwayFront2Back_0
        '
        Me.chk_SwayFront2Back_0.Height = 0.2!
        Me.chk_SwayFront2Back_0.Left = 5.437!
        Me.chk_SwayFront2Back_0.Name = "chk_SwayFront2Back_0"
        Me.chk_SwayFront2Back_0.Style = ""
        Me.chk_SwayFront2Back_0.Text = "No"
        Me.chk_SwayFront2Back_0.Top = 1.062!
        Me.chk_SwayFront2Back_0.Width = 0.4999998!
        '
        'chk_BodyTremors_0
        '
        Me.chk_BodyTremors_0.Height = 0.2!
        Me.chk_BodyTremors_0.Left = 2.062!
        Me.chk_BodyTremors_0.Name = "chk_BodyTremors_0"
        Me.chk_BodyTremors_0.Style = ""
        Me.chk_BodyTremors_0.Text = "No"
        Me.chk_BodyTremors_0.Top = 1.062!
        Me.chk_BodyTremors_0.Width = 0.4279997!
        '
        'chk_BodyTremors_1
        '
        Me.chk_BodyTremors_1.Height = 0.2!
        Me.chk_BodyTremors_1.Left = 1.437!
        Me.chk_BodyTremors_1.Name = "chk_BodyTremors_1"
        Me.chk_BodyTremors_1.Style = ""
        Me.chk_BodyTremors_1.Text = "Yes"
        Me.chk_BodyTremors_1.Top = 1.062!
        Me.chk_BodyTremors_1.Width = 0.6250001!
        '
        'lbl_05
        '
        Me.lbl_05.Height = 0.1875!
        Me.lbl_05.HyperLink = Nothing
        Me.lbl_05.Left = 0.06200004!
        Me.lbl_05.MultiLine = False
        Me.lbl_05.Name = "lbl_05"
        Me.lbl_05.Style = "text-align: left; vertical-align: middle"
        Me.lbl_05.Text = "Body tremors:"
        Me.lbl_05.Top = 1.062!
        Me.lbl_05.Width = 1.187!
        '
        'lbl_06
        '
        Me.lbl_06.Height = 0.1875!
        Me.lbl_06.HyperLink = Nothing
        Me.lbl_06.Left = 3.062!
        Me.lbl_06.MultiLine = False
        Me.lbl_06.Name = "lbl_06"
        Me.lbl_06.Style = "text-align: left; vertical-align: middle"
        Me.lbl_06.Text = "Front to back swaying:"
        Me.lbl_06.Top = 1.062!
        Me.lbl_06.Width = 1.438!
        '
        'chk_SwayFront2Back_1
        '
        Me.chk_SwayFront2Back_1.Height = 0.2!
        Me.chk_SwayFront2Back_1.Left = 4.687!
        Me.chk_SwayFront2Back_1.Name = "chk_SwayFront2Back_1"
        Me.chk_SwayFront2Back_1.Style = ""
        Me.chk_SwayFront2Back_1.Text = "Yes"
        Me.chk_SwayFront2Back_1.Top = 1.062!
        Me.chk_SwayFront2Back_1.Width = 0.75!
        '
        'chk_SwayCircular_0
        '
        Me.chk_SwayCircular_0.Height = 0.2!
        Me.chk_SwayCircular_0.Left = 5.437!
        Me.chk_SwayCircular_0.Name = "chk_SwayCircular_0"
        Me.chk_SwayCircular_0.Style = ""
        Me.chk_SwayCircular_0.Text = "No"
        Me.chk_SwayCircular_0.Top = 1.25!
        Me.chk_SwayCircular_0.Width = 0.5000002!
        '
        'lbl_07
        '
        Me.lbl_07.Height = 0.1875!
        Me.lbl_07.HyperLink = Nothing
        Me.lbl_07.Left = 0.06200016!
        Me.lbl_07.MultiLine = False
        Me.lbl_07.Name = "lbl_07"
        Me.lbl_07.Style = "text-align: left; vertical-align: middle"
        Me.lbl_07.Text = "Estimated 30 seconds as:"
        Me.lbl_07.Top = 1.25!
        Me.lbl_07.Width = 1.688!
        '
        'lbl_08
        '
        Me.lbl_08.Height = 0.1875!
        Me.lbl_08.HyperLink = Nothing
        Me.lbl_08.Left = 3.062!
        Me.lbl_08.MultiLine = False
        Me.lbl_08.Name = "lbl_08"
        Me.lbl_08.Style = "text-align: left; vertical-align: middle"
        Me.lbl_08.Text = "Circular swaying:"
        Me.lbl_08.Top = 1.25!
        Me.lbl_08.Width = 1.438001!
        '
        'chk_SwayCircular_1
        '
        Me.chk_SwayCircular_1.Height = 0.2!
        Me.chk_SwayCircular_1.Left = 4.688!
        Me.chk_SwayCircular_1.Name = "chk_SwayCircular_1"
        Me.chk_SwayCircular_1.Style = ""
        Me.chk_SwayCircular_1.Text = "Yes"
        Me.chk_SwayCircular_1.Top = 1.25!
        Me.chk_SwayCircular_1.Width = 0.75!
        '
        'lbl_09
        '
        Me.lbl_09.Height = 0.5620002!
        Me.lbl_09.HyperLink = Nothing
        Me.lbl_09.Left = 3.72529E-09!
        Me.lbl_09.Name = "lbl_09"
        Me.lbl_09.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_09.Text = resources.GetString("lbl_09.Text")
        Me.lbl_09.Top = 1.688!
        Me.lbl_09.Width = 7.3405!
        '
        'lbl_10
        '
        Me.lbl_10.Height = 0.1875!
        Me.lbl_10.HyperLink = Nothing
        Me.lbl_10.Left = 0.062!
        Me.lbl_10.MultiLine = False
        Me.lbl_10.Name = "lbl_10"
        Me.lbl_10.Style = "font-weight: bold; text-align: center; vertical-align: middle"
        Me.lbl_10.Text = "One Leg Stand"
        Me.lbl_10.Top = 1.5!
        Me.lbl_10.Width = 7.249!
        '
        'txt_30SecEstimate
        '
        Me.txt_30SecEstimate.Height = 0.1875!
        Me.txt_30SecEstimate.HyperLink = Nothing
        Me.txt_30SecEstimate.Left = 1.75!
        Me.txt_30SecEstimate.MultiLine = False
        Me.txt_30SecEstimate.Name = "txt_30SecEstimate"
        Me.txt_30SecEstimate.Style = "text-align: left; text-decoration: underline; vertical-align: middle"
        Me.txt_30SecEstimate.Text = ""
        Me.txt_30SecEstimate.Top = 1.25!
        Me.txt_30SecEstimate.Width = 0.3942508!
        '
        'lbl_11
        '
        Me.lbl_11.Height = 0.1875!
        Me.lbl_11.HyperLink = Nothing
        Me.lbl_11.Left = 0.062!
        Me.lbl_11.MultiLine = False
        Me.lbl_11.Name = "lbl_11"
        Me.lbl_11.Style = "text-align: left; vertical-align: middle"
        Me.lbl_11.Text = "Swaying #:"
        Me.lbl_11.Top = 2.312!
        Me.lbl_11.Width = 0.75!
        '
        'txt_LegStandSwaying
        '
        Me.txt_LegStandSwaying.Height = 0.1875!
        Me.txt_LegStandSwaying.HyperLink = Nothing
        Me.txt_LegStandSwaying.Left = 0.812!
        Me.txt_LegStandSwaying.MultiLine = False
        Me.txt_LegStandSwaying.Name = "txt_LegStandSwaying"
        Me.txt_LegStandSwaying.Style = "text-align: left; text-decoration: underline; vertical-align: middle"
        Me.txt_LegStandSwaying.Text = ""
        Me.txt_LegStandSwaying.Top = 2.312!
        Me.txt_LegStandSwaying.Width = 0.3942508!
        '
        'lbl_12
        '
        Me.lbl_12.Height = 0.1875!
        Me.lbl_12.HyperLink = Nothing
        Me.lbl_12.Left = 1.812!
        Me.lbl_12.MultiLine = False
        Me.lbl_12.Name = "lbl_12"
        Me.lbl_12.Style = "text-align: left; vertical-align: middle"
        Me.lbl_12.Text = "Uses arms for balance #:"
        Me.lbl_12.Top = 2.312!
        Me.lbl_12.Width = 1.626!
        '
        'txt_LegStandUsesArms
        '
        Me.txt_LegStandUsesArms.Height = 0.1875!
        Me.txt_LegStandUsesArms.HyperLink = Nothing
        Me.txt_LegStandUsesArms.Left = 3.438!
        Me.txt_LegStandUsesArms.MultiLine = False
        Me.txt_LegStandUsesArms.Name = "txt_LegStandUsesArms"
        Me.txt_LegStandUsesArms.Style = "text-align: left; text-decoration: underline; vertical-align: middle"
        Me.txt_LegStandUsesArms.Text = ""
        Me.txt_LegStandUsesArms.Top = 2.312!
        Me.txt_LegStandUsesArms.Width = 0.3942508!
        '
        'lbl_13
        '
        Me.lbl_13.Height = 0.1875!
        Me.lbl_13.HyperLink = Nothing
        Me.lbl_13.Left = 4.375!
        Me.lbl_13.MultiLine = False
        Me.lbl_13.Name = "lbl_13"
        Me.lbl_13.Style = "text-align: left; vertical-align: middle"
        Me.lbl_13.Text = "Hops:"
        Me.lbl_13.Top = 2.312!
        Me.lbl_13.Width = 0.437!
        '
        'txt_LegStandHops
        '
        Me.txt_LegStandHops.Height = 0.1875!
        Me.txt_LegStandHops.HyperLink = Nothing
        Me.txt_LegStandHops.Left = 4.812!
        Me.txt_LegStandHops.MultiLine = False
        Me.txt_LegStandHops.Name = "txt_LegStandHops"
        Me.txt_LegStandHops.Style = "text-align: left; text-decoration: underline; vertical-align: middle"
        Me.txt_LegStandHops.Text = ""
        Me.txt_LegStandHops.Top = 2.312!
        Me.txt_LegStandHops.Width = 0.3942508!
        '
        'lbl_14
        '
        Me.lbl_14.Height = 0.1875!
        Me.lbl_14.HyperLink = Nothing
        Me.lbl_14.Left = 5.812!
        Me.lbl_14.MultiLine = False
        Me.lbl_14.Name = "lbl_14"
        Me.lbl_14.Style = "text-align: left; vertical-align: middle"
        Me.lbl_14.Text = "Put foot down #:"
        Me.lbl_14.Top = 2.312!
        Me.lbl_14.Width = 1.103126!
        '
        'txt_LegStandFootDown
        '
        Me.txt_LegStandFootDown.Height = 0.1875!
        Me.txt_LegStandFootDown.HyperLink = Nothing
        Me.txt_LegStandFootDown.Left = 6.915126!
        Me.txt_LegStandFootDown.MultiLine = False
        Me.txt_LegStandFootDown.Name = "txt_LegStandFootDown"
        Me.txt_LegStandFootDown.Style = "text-align: left; text-decoration: underline; vertical-align: middle"
        Me.txt_LegStandFootDown.Text = ""
        Me.txt_LegStandFootDown.Top = 2.312043!
        Me.txt_LegStandFootDown.Width = 0.3942508!
        '
        'chk_AtRisk_Attention_0
        '
        Me.chk_AtRisk_Attention_0.Height = 0.2!
        Me.chk_AtRisk_Attention_0.Left = 6.812!
        Me.chk_AtRisk_Attention_0.Name = "chk_AtRisk_Attention_0"
        Me.chk_AtRisk_Attention_0.Style = ""
        Me.chk_AtRisk_Attention_0.Text = "No"
        Me.chk_AtRisk_Attention_0.Top = 2.562!
        Me.chk_AtRisk_Attention_0.Width = 0.4279997!
        '
        'chk_AtRisk_Attention_1
        '
        Me.chk_AtRisk_Attention_1.Height = 0.2!
        Me.chk_AtRisk_Attention_1.Left = 6.187!
        Me.chk_AtRisk_Attention_1.Name = "chk_AtRisk_Attention_1"
        Me.chk_AtRisk_Attention_1.Style = ""
        Me.chk_AtRisk_Attention_1.Text = "Yes"
        Me.chk_AtRisk_Attention_1.Top = 2.562!
        Me.chk_AtRisk_Attention_1.Width = 0.6250001!
        '
        'lbl_15
        '
        Me.lbl_15.Height = 0.2000003!
        Me.lbl_15.HyperLink = Nothing
        Me.lbl_15.Left = 5.135!
        Me.lbl_15.MultiLine = False
        Me.lbl_15.Name = "lbl_15"
        Me.lbl_15.Style = "font-size: 14.25pt; font-weight: bold; text-align: right; vertical-align: middle"
        Me.lbl_15.Text = "AT RISK"
        Me.lbl_15.Top = 2.562!
        Me.lbl_15.Width = 0.937!
        '
        'lbl_16
        '
        Me.lbl_16.Height = 0.1875!
        Me.lbl_16.HyperLink = Nothing
        Me.lbl_16.Left = 0.071!
        Me.lbl_16.MultiLine = False
        Me.lbl_16.Name = "lbl_16"
        Me.lbl_16.Style = "font-weight: bold; text-align: center; vertical-align: middle"
        Me.lbl_16.Text = "Results/Disposition"
        Me.lbl_16.Top = 4.25!
        Me.lbl_16.Width = 7.249!
        '
        'lbl_17
        '
        Me.lbl_17.Height = 0.1875!
        Me.lbl_17.HyperLink = Nothing
        Me.lbl_17.Left = 0.07100003!
        Me.lbl_17.MultiLine = False
        Me.lbl_17.Name = "lbl_17"
        Me.lbl_17.Style = "text-align: left; vertical-align: middle"
        Me.lbl_17.Text = "Student Impaired/At Risk:"
        Me.lbl_17.Top = 4.437!
        Me.lbl_17.Width = 1.625!
        '
        'lbl_18
        '
        Me.lbl_18.Height = 0.1875!
        Me.lbl_18.HyperLink = Nothing
        Me.lbl_18.Left = 0.07100003!
        Me.lbl_18.MultiLine = False
        Me.lbl_18.Name = "lbl_18"
        Me.lbl_18.Style = "text-align: left; vertical-align: middle"
        Me.lbl_18.Text = "Medically stable:"
        Me.lbl_18.Top = 4.624!
        Me.lbl_18.Width = 1.187!
        '
        'chk_AtRisk_1
        '
        Me.chk_AtRisk_1.Height = 0.2!
        Me.chk_AtRisk_1.Left = 1.759!
        Me.chk_AtRisk_1.Name = "chk_AtRisk_1"
        Me.chk_AtRisk_1.Style = ""
        Me.chk_AtRisk_1.Text = "Yes"
        Me.chk_AtRisk_1.Top = 4.437!
        Me.chk_AtRisk_1.Width = 0.6250001!
        '
        'chk_MedicallyStable_1
        '
        Me.chk_MedicallyStable_1.Height = 0.2!
        Me.chk_MedicallyStable_1.Left = 1.759!
        Me.chk_MedicallyStable_1.Name = "chk_MedicallyStable_1"
        Me.chk_MedicallyStable_1.Style = ""
        Me.chk_MedicallyStable_1.Text = "Yes"
        Me.chk_MedicallyStable_1.Top = 4.624!
        Me.chk_MedicallyStable_1.Width = 0.6250001!
        '
        'chk_AtRisk_0
        '
        Me.chk_AtRisk_0.Height = 0.2!
        Me.chk_AtRisk_0.Left = 2.384!
        Me.chk_AtRisk_0.Name = "chk_AtRisk_0"
        Me.chk_AtRisk_0.Style = ""
        Me.chk_AtRisk_0.Text = "No"
        Me.chk_AtRisk_0.Top = 4.437!
        Me.chk_AtRisk_0.Width = 0.4279997!
        '
        'chk_MedicallyStable_0
        '
        Me.chk_MedicallyStable_0.Height = 0.2!
        Me.chk_MedicallyStable_0.Left = 2.384!
        Me.chk_MedicallyStable_0.Name = "chk_MedicallyStable_0"
        Me.chk_MedicallyStable_0.Style = ""
        Me.chk_MedicallyStable_0.Text = "No - intervention needed"
        Me.chk_MedicallyStable_0.Top = 4.624!
        Me.chk_MedicallyStable_0.Width = 2.0!
        '
        'lbl_19
        '
        Me.lbl_19.Height = 0.1875!
        Me.lbl_19.HyperLink = Nothing
        Me.lbl_19.Left = 0.062!
        Me.lbl_19.MultiLine = False
        Me.lbl_19.Name = "lbl_19"
        Me.lbl_19.Style = "font-weight: bold; text-align: center; vertical-align: middle"
        Me.lbl_19.Text = "Clinical Signs"
        Me.lbl_19.Top = 2.878!
        Me.lbl_19.Width = 7.249!
        '
        'lbl_22
        '
        Me.lbl_22.Height = 0.1875!
        Me.lbl_22.HyperLink = Nothing
        Me.lbl_22.Left = 3.72529E-09!
        Me.lbl_22.MultiLine = False
        Me.lbl_22.Name = "lbl_22"
        Me.lbl_22.Style = "text-align: left; vertical-align: middle"
        Me.lbl_22.Text = "Notes:"
        Me.lbl_22.Top = 3.676!
        Me.lbl_22.Width = 0.5!
        '
        'txt_ClinicalNotes
        '
        Me.txt_ClinicalNotes.CanShrink = True
        Me.txt_ClinicalNotes.Height = 0.1875!
        Me.txt_ClinicalNotes.Left = 0.5!
        Me.txt_ClinicalNotes.Name = "txt_ClinicalNotes"
        Me.txt_ClinicalNotes.Style = "ddo-char-set: 0"
        Me.txt_ClinicalNotes.Text = Nothing
        Me.txt_ClinicalNotes.Top = 3.675!
        Me.txt_ClinicalNotes.Width = 6.74!
        '
        'lbl_21
        '
        Me.lbl_21.Height = 0.1875!
        Me.lbl_21.HyperLink = Nothing
        Me.lbl_21.Left = 3.72529E-09!
        Me.lbl_21.MultiLine = False
        Me.lbl_21.Name = "lbl_21"
        Me.lbl_21.Style = "text-align: left; vertical-align: middle"
        Me.lbl_21.Text = "Nasal inspection:"
        Me.lbl_21.Top = 3.488!
        Me.lbl_21.Width = 1.125!
        '
        'txt_NasalInspect
        '
        Me.txt_NasalInspect.CanShrink = True
        Me.txt_NasalInspect.Height = 0.1875!
        Me.txt_NasalInspect.Left = 1.125!
        Me.txt_NasalInspect.Name = "txt_NasalInspect"
        Me.txt_NasalInspect.Style = "ddo-char-set: 0"
        Me.txt_NasalInspect.Text = Nothing
        Me.txt_NasalInspect.Top = 3.488!
        Me.txt_NasalInspect.Width = 6.115!
        '
        'lbl_20
        '
        Me.lbl_20.Height = 0.1875!
        Me.lbl_20.HyperLink = Nothing
        Me.lbl_20.Left = 3.72529E-09!
        Me.lbl_20.MultiLine = False
        Me.lbl_20.Name = "lbl_20"
        Me.lbl_20.Style = "text-align: left; vertical-align: middle"
        Me.lbl_20.Text = "Tongue/lower lip inspection:"
        Me.lbl_20.Top = 3.3!
        Me.lbl_20.Width = 1.75!
        '
        'txt_TongueInspect
        '
        Me.txt_TongueInspect.CanShrink = True
        Me.txt_TongueInspect.Height = 0.1875!
        Me.txt_TongueInspect.Left = 1.75!
        Me.txt_TongueInspect.Name = "txt_TongueInspect"
        Me.txt_TongueInspect.Style = "ddo-char-set: 0"
        Me.txt_TongueInspect.Text = Nothing
        Me.txt_TongueInspect.Top = 3.3!
        Me.txt_TongueInspect.Width = 5.49!
        '
        'lbl_25
        '
        Me.lbl_25.Height = 0.1875!
        Me.lbl_25.HyperLink = Nothing
        Me.lbl_25.Left = 0.06200001!
        Me.lbl_25.MultiLine = False
        Me.lbl_25.Name = "lbl_25"
        Me.lbl_25.Style = "text-align: left; vertical-align: middle"
        Me.lbl_25.Text = "Final Pulse:"
        Me.lbl_25.Top = 3.112!
        Me.lbl_25.Width = 0.813!
        '
        'txt_FinalPulse
        '
        Me.txt_FinalPulse.Height = 0.1875!
        Me.txt_FinalPulse.HyperLink = Nothing
        Me.txt_FinalPulse.Left = 0.8750001!
        Me.txt_FinalPulse.MultiLine = False
        Me.txt_FinalPulse.Name = "txt_FinalPulse"
        Me.txt_FinalPulse.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_FinalPulse.Text = Nothing
        Me.txt_FinalPulse.Top = 3.112!
        Me.txt_FinalPulse.Width = 0.3310001!
        '
        'lbl_26
        '
        Me.lbl_26.Height = 0.1875!
        Me.lbl_26.HyperLink = Nothing
        Me.lbl_26.Left = 1.501!
        Me.lbl_26.MultiLine = False
        Me.lbl_26.Name = "lbl_26"
        Me.lbl_26.Style = "text-align: right; vertical-align: middle"
        Me.lbl_26.Text = "Respirations:"
        Me.lbl_26.Top = 3.112!
        Me.lbl_26.Width = 0.874!
        '
        'txt_Respirations
        '
        Me.txt_Respirations.Height = 0.1875!
        Me.txt_Respirations.HyperLink = Nothing
        Me.txt_Respirations.Left = 2.437!
        Me.txt_Respirations.MultiLine = False
        Me.txt_Respirations.Name = "txt_Respirations"
        Me.txt_Respirations.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_Respirations.Text = Nothing
        Me.txt_Respirations.Top = 3.112!
        Me.txt_Respirations.Width = 0.4369998!
        '
        'txt_BP
        '
        Me.txt_BP.Height = 0.1875!
        Me.txt_BP.HyperLink = Nothing
        Me.txt_BP.Left = 4.312!
        Me.txt_BP.MultiLine = False
        Me.txt_BP.Name = "txt_BP"
        Me.txt_BP.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_BP.Text = Nothing
        Me.txt_BP.Top = 3.125!
        Me.txt_BP.Width = 0.75!
        '
        'lbl_27
        '
        Me.lbl_27.Height = 0.1875!
        Me.lbl_27.HyperLink = Nothing
        Me.lbl_27.Left = 3.187!
        Me.lbl_27.MultiLine = False
        Me.lbl_27.Name = "lbl_27"
        Me.lbl_27.Style = "text-align: right; vertical-align: middle"
        Me.lbl_27.Text = "Blood pressure:"
        Me.lbl_27.Top = 3.112!
        Me.lbl_27.Width = 1.062!
        '
        'lbl_28
        '
        Me.lbl_28.Height = 0.1875!
        Me.lbl_28.HyperLink = Nothing
        Me.lbl_28.Left = 5.312!
        Me.lbl_28.MultiLine = False
        Me.lbl_28.Name = "lbl_28"
        Me.lbl_28.Style = "text-align: right; vertical-align: middle"
        Me.lbl_28.Text = "Temperature:"
        Me.lbl_28.Top = 3.112!
        Me.lbl_28.Width = 0.8750002!
        '
        'txt_Temperature
        '
        Me.txt_Temperature.Height = 0.1875!
        Me.txt_Temperature.HyperLink = Nothing
        Me.txt_Temperature.Left = 6.25!
        Me.txt_Temperature.MultiLine = False
        Me.txt_Temperature.Name = "txt_Temperature"
        Me.txt_Temperature.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_Temperature.Text = Nothing
        Me.txt_Temperature.Top = 3.112!
        Me.txt_Temperature.Width = 0.4369998!
        '
        'chk_AtRisk_Clinical_0
        '
        Me.chk_AtRisk_Clinical_0.Height = 0.2!
        Me.chk_AtRisk_Clinical_0.Left = 6.802002!
        Me.chk_AtRisk_Clinical_0.Name = "chk_AtRisk_Clinical_0"
        Me.chk_AtRisk_Clinical_0.Style = ""
        Me.chk_AtRisk_Clinical_0.Text = "No"
        Me.chk_AtRisk_Clinical_0.Top = 3.937!
        Me.chk_AtRisk_Clinical_0.Width = 0.4279997!
        '
        'chk_AtRisk_Clinical_1
        '
        Me.chk_AtRisk_Clinical_1.Height = 0.2!
        Me.chk_AtRisk_Clinical_1.Left = 6.177001!
        Me.chk_AtRisk_Clinical_1.Name = "chk_AtRisk_Clinical_1"
        Me.chk_AtRisk_Clinical_1.Style = ""
        Me.chk_AtRisk_Clinical_1.Text = "Yes"
        Me.chk_AtRisk_Clinical_1.Top = 3.937!
        Me.chk_AtRisk_Clinical_1.Width = 0.6250001!
        '
        'lbl_29
        '
        Me.lbl_29.Height = 0.2000003!
        Me.lbl_29.HyperLink = Nothing
        Me.lbl_29.Left = 5.125!
        Me.lbl_29.MultiLine = False
        Me.lbl_29.Name = "lbl_29"
        Me.lbl_29.Style = "font-size: 14.25pt; font-weight: bold; text-align: right; vertical-align: middle"
        Me.lbl_29.Text = "AT RISK"
        Me.lbl_29.Top = 3.937!
        Me.lbl_29.Width = 0.937!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.062!
        Me.Line1.Width = 7.341001!
        Me.Line1.X1 = 0.0!
        Me.Line1.X2 = 7.341001!
        Me.Line1.Y1 = 0.062!
        Me.Line1.Y2 = 0.062!
        '
        'Line2
        '
        Me.Line2.Height = 0.0!
        Me.Line2.Left = 0.0!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 2.812!
        Me.Line2.Width = 7.312!
        Me.Line2.X1 = 0.0!
        Me.Line2.X2 = 7.312!
        Me.Line2.Y1 = 2.812!
        Me.Line2.Y2 = 2.812!
        '
        'Line3
        '
        Me.Line3.Height = 0.0!
        Me.Line3.Left = 0.0!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 4.188!
        Me.Line3.Width = 7.341001!
        Me.Line3.X1 = 0.0!
        Me.Line3.X2 = 7.341001!
        Me.Line3.Y1 = 4.188!
        Me.Line3.Y2 = 4.188!
        '
        'txt_SwaySide2Side_Dist
        '
        Me.txt_SwaySide2Side_Dist.Height = 0.1875!
        Me.txt_SwaySide2Side_Dist.HyperLink = Nothing
        Me.txt_SwaySide2Side_Dist.Left = 6.072001!
        Me.txt_SwaySide2Side_Dist.MultiLine = False
        Me.txt_SwaySide2Side_Dist.Name = "txt_SwaySide2Side_Dist"
        Me.txt_SwaySide2Side_Dist.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_SwaySide2Side_Dist.Text = ""
        Me.txt_SwaySide2Side_Dist.Top = 0.8740001!
        Me.txt_SwaySide2Side_Dist.Width = 0.3942508!
        '
        'txt_SwayFront2Back_Dist
        '
        Me.txt_SwayFront2Back_Dist.Height = 0.1875!
        Me.txt_SwayFront2Back_Dist.HyperLink = Nothing
        Me.txt_SwayFront2Back_Dist.Left = 6.072001!
        Me.txt_SwayFront2Back_Dist.MultiLine = False
        Me.txt_SwayFront2Back_Dist.Name = "txt_SwayFront2Back_Dist"
        Me.txt_SwayFront2Back_Dist.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_SwayFront2Back_Dist.Text = ""
        Me.txt_SwayFront2Back_Dist.Top = 1.075!
        Me.txt_SwayFront2Back_Dist.Width = 0.3942508!
        '
        'txt_SwayCircular_Dist
        '
        Me.txt_SwayCircular_Dist.Height = 0.1875!
        Me.txt_SwayCircular_Dist.HyperLink = Nothing
        Me.txt_SwayCircular_Dist.Left = 6.072001!
        Me.txt_SwayCircular_Dist.MultiLine = False
        Me.txt_SwayCircular_Dist.Name = "txt_SwayCircular_Dist"
        Me.txt_SwayCircular_Dist.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_SwayCircular_Dist.Text = ""
        Me.txt_SwayCircular_Dist.Top = 1.262!
        Me.txt_SwayCircular_Dist.Width = 0.3942508!
        '
        'lbl_30
        '
        Me.lbl_30.Height = 0.1875!
        Me.lbl_30.HyperLink = Nothing
        Me.lbl_30.Left = 6.5!
        Me.lbl_30.MultiLine = False
        Me.lbl_30.Name = "lbl_30"
        Me.lbl_30.Style = "text-align: left; vertical-align: middle"
        Me.lbl_30.Text = "inches"
        Me.lbl_30.Top = 0.8880001!
        Me.lbl_30.Width = 0.5340004!
        '
        'lbl_31
        '
        Me.lbl_31.Height = 0.1875!
        Me.lbl_31.HyperLink = Nothing
        Me.lbl_31.Left = 6.5!
        Me.lbl_31.MultiLine = False
        Me.lbl_31.Name = "lbl_31"
        Me.lbl_31.Style = "text-align: left; vertical-align: middle"
        Me.lbl_31.Text = "inches"
        Me.lbl_31.Top = 1.075!
        Me.lbl_31.Width = 0.5340004!
        '
        'lbl_32
        '
        Me.lbl_32.Height = 0.1875!
        Me.lbl_32.HyperLink = Nothing
        Me.lbl_32.Left = 6.5!
        Me.lbl_32.MultiLine = False
        Me.lbl_32.Name = "lbl_32"
        Me.lbl_32.Style = "text-align: left; vertical-align: middle"
        Me.lbl_32.Text = "inches"
        Me.lbl_32.Top = 1.249!
        Me.lbl_32.Width = 0.5340004!
        '
        'lbl_33
        '
        Me.lbl_33.Height = 0.1875!
        Me.lbl_33.HyperLink = Nothing
        Me.lbl_33.Left = 0.06199998!
        Me.lbl_33.MultiLine = False
        Me.lbl_33.Name = "lbl_33"
        Me.lbl_33.Style = "text-align: left; vertical-align: middle"
        Me.lbl_33.Text = "Seen by:"
        Me.lbl_33.Top = 4.911!
        Me.lbl_33.Width = 0.625!
        '
        'txt_SeenBy
        '
        Me.txt_SeenBy.Height = 0.1875!
        Me.txt_SeenBy.HyperLink = Nothing
        Me.txt_SeenBy.Left = 0.687!
        Me.txt_SeenBy.MultiLine = False
        Me.txt_SeenBy.Name = "txt_SeenBy"
        Me.txt_SeenBy.Style = "text-align: left; text-decoration: underline; vertical-align: middle"
        Me.txt_SeenBy.Text = ""
        Me.txt_SeenBy.Top = 4.911!
        Me.txt_SeenBy.Width = 1.803!
        '
        'lbl_35
        '
        Me.lbl_35.Height = 0.1875!
        Me.lbl_35.HyperLink = Nothing
        Me.lbl_35.Left = 0.08099937!
        Me.lbl_35.MultiLine = False
        Me.lbl_35.Name = "lbl_35"
        Me.lbl_35.Style = "text-align: left; vertical-align: middle"
        Me.lbl_35.Text = "Visit Results:"
        Me.lbl_35.Top = 5.125!
        Me.lbl_35.Width = 0.8550001!
        '
        'txt_VisitResults
        '
        Me.txt_VisitResults.Height = 0.1875!
        Me.txt_VisitResults.HyperLink = Nothing
        Me.txt_VisitResults.Left = 0.9369998!
        Me.txt_VisitResults.MultiLine = False
        Me.txt_VisitResults.Name = "txt_VisitResults"
        Me.txt_VisitResults.Style = "text-align: left; text-decoration: underline; vertical-align: middle"
        Me.txt_VisitResults.Text = ""
        Me.txt_VisitResults.Top = 5.125!
        Me.txt_VisitResults.Width = 6.372001!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 2.637!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: right; vertical-align: middle"
        Me.Label1.Text = "Time out:"
        Me.Label1.Top = 4.911!
        Me.Label1.Width = 0.6849998!
        '
        'lbl_TimeOut
        '
        Me.lbl_TimeOut.Height = 0.1875!
        Me.lbl_TimeOut.HyperLink = Nothing
        Me.lbl_TimeOut.Left = 3.385!
        Me.lbl_TimeOut.MultiLine = False
        Me.lbl_TimeOut.Name = "lbl_TimeOut"
        Me.lbl_TimeOut.Style = "text-decoration: underline; vertical-align: middle"
        Me.lbl_TimeOut.Text = Nothing
        Me.lbl_TimeOut.Top = 4.911!
        Me.lbl_TimeOut.Width = 0.999!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 4.384!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "text-align: right; vertical-align: middle"
        Me.Label2.Text = "Released to:"
        Me.Label2.Top = 4.911!
        Me.Label2.Width = 0.8839999!
        '
        'lbl_ReleasedTo
        '
        Me.lbl_ReleasedTo.Height = 0.1875!
        Me.lbl_ReleasedTo.HyperLink = Nothing
        Me.lbl_ReleasedTo.Left = 5.268!
        Me.lbl_ReleasedTo.MultiLine = False
        Me.lbl_ReleasedTo.Name = "lbl_ReleasedTo"
        Me.lbl_ReleasedTo.Style = "text-decoration: underline; vertical-align: middle"
        Me.lbl_ReleasedTo.Text = Nothing
        Me.lbl_ReleasedTo.Top = 4.911!
        Me.lbl_ReleasedTo.Width = 2.041!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptImpAss_AttRes
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
            "ont-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_EyelidTremors_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_EyelidTremors_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SwaySide2Side_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SwaySide2Side_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SwayFront2Back_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_BodyTremors_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_BodyTremors_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SwayFront2Back_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SwayCircular_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SwayCircular_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_30SecEstimate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_LegStandSwaying, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_LegStandUsesArms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_LegStandHops, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_LegStandFootDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AtRisk_Attention_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AtRisk_Attention_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AtRisk_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_MedicallyStable_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AtRisk_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_MedicallyStable_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ClinicalNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NasalInspect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TongueInspect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_FinalPulse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Respirations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Temperature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AtRisk_Clinical_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AtRisk_Clinical_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_SwaySide2Side_Dist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_SwayFront2Back_Dist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_SwayCircular_Dist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_SeenBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_VisitResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_TimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_ReleasedTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents lbl_01 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_02 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_EyelidTremors_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_EyelidTremors_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_03 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_04 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_SwaySide2Side_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_SwaySide2Side_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_SwayFront2Back_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_BodyTremors_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_BodyTremors_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_05 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_06 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_SwayFront2Back_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_SwayCircular_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_07 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_08 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_SwayCircular_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_09 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_30SecEstimate As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_LegStandSwaying As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_LegStandUsesArms As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_LegStandHops As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_LegStandFootDown As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_AtRisk_Attention_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_AtRisk_Attention_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_AtRisk_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MedicallyStable_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_AtRisk_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MedicallyStable_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_19 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_22 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_ClinicalNotes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_21 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NasalInspect As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_20 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_TongueInspect As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_25 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_FinalPulse As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_26 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Respirations As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_BP As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_27 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_28 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Temperature As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_AtRisk_Clinical_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_AtRisk_Clinical_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_29 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents txt_SwaySide2Side_Dist As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_SwayFront2Back_Dist As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_SwayCircular_Dist As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_30 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_31 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_32 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_33 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_SeenBy As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_35 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_VisitResults As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_TimeOut As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_ReleasedTo As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
