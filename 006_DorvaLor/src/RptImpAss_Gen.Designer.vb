<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptImpAss_Gen
    Inherits DorvaLor.NABaseSubRpt

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImpAss_Gen))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_01 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_AssessDate = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_02 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_TimeIn = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Campus = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_03 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_04 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_05 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_06 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_07 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_ReferBy = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Witnesses = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_AdminPresent = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ReferReason = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_08 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_09 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AssessLocation = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.chk_Assess_Refused = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Assess_UnCoop = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Arrived_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Arrived_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Arrived_2 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.chk_InitQuestion_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_InitQuestion_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_IllnessInjury = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_IllnessInjuryDenies = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.txt_Medications = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_MedicationsDenies = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_MedicationsTime = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_TimeAteLast = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_AteWhat = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_TimeSleptLast = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_SleptHours = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_19 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_MentalEmotional_00 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_02 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_01 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_04 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_03 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_10 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_12 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_11 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_14 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_13 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_20 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_22 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_21 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_24 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_23 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_30 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_32 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_31 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_MentalEmotional_33 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_20 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_MentalEmotional_Other = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_25 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_22 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Speech_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Speech_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_21 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Speech_2 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Speech_3 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.txt_SpeechOther = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.chk_Breath_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Breath_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_23 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Breath_2 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Breath_3 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Breath_4 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_24 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_BreathOther = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_26 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_27 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_InitialPulse = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_OtherComments_Prelim = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.chk_AtRisk_General_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_AtRisk_General_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_28 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Chk_Speech_4 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.Chk_Breath_5 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_01,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_AssessDate,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_02,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_TimeIn,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_Campus,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_03,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_04,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_05,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_06,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_07,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_ReferBy,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_Witnesses,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_AdminPresent,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_ReferReason,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_08,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_09,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_AssessLocation,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Assess_Refused,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Assess_UnCoop,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Arrived_0,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Arrived_1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_10,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Arrived_2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_InitQuestion_1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_InitQuestion_0,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_11,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_IllnessInjury,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_12,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_IllnessInjuryDenies,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_Medications,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_13,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MedicationsDenies,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_14,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_MedicationsTime,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_15,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_TimeAteLast,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_16,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_AteWhat,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_17,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_TimeSleptLast,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_18,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_SleptHours,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_19,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_00,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_02,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_01,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_04,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_03,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_10,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_12,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_11,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_14,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_13,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_20,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_22,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_21,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_24,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_23,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_30,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_32,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_31,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_MentalEmotional_33,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_20,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_MentalEmotional_Other,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_25,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_22,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Speech_0,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Speech_1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_21,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Speech_2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Speech_3,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_SpeechOther,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Breath_0,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Breath_1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_23,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Breath_2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Breath_3,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_Breath_4,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_24,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_BreathOther,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_26,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_27,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_InitialPulse,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txt_OtherComments_Prelim,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_AtRisk_General_0,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chk_AtRisk_General_1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lbl_28,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.Chk_Speech_4,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.Chk_Breath_5,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_01, Me.lbl_AssessDate, Me.lbl_02, Me.lbl_TimeIn, Me.lbl_Campus, Me.lbl_03, Me.lbl_04, Me.lbl_05, Me.lbl_06, Me.lbl_07, Me.txt_ReferBy, Me.txt_Witnesses, Me.txt_AdminPresent, Me.txt_ReferReason, Me.lbl_08, Me.lbl_09, Me.txt_AssessLocation, Me.chk_Assess_Refused, Me.chk_Assess_UnCoop, Me.chk_Arrived_0, Me.chk_Arrived_1, Me.lbl_10, Me.chk_Arrived_2, Me.Line1, Me.chk_InitQuestion_1, Me.chk_InitQuestion_0, Me.lbl_11, Me.txt_IllnessInjury, Me.lbl_12, Me.chk_IllnessInjuryDenies, Me.txt_Medications, Me.lbl_13, Me.chk_MedicationsDenies, Me.lbl_14, Me.txt_MedicationsTime, Me.lbl_15, Me.txt_TimeAteLast, Me.lbl_16, Me.txt_AteWhat, Me.lbl_17, Me.txt_TimeSleptLast, Me.lbl_18, Me.txt_SleptHours, Me.lbl_19, Me.chk_MentalEmotional_00, Me.chk_MentalEmotional_02, Me.chk_MentalEmotional_01, Me.chk_MentalEmotional_04, Me.chk_MentalEmotional_03, Me.chk_MentalEmotional_10, Me.chk_MentalEmotional_12, Me.chk_MentalEmotional_11, Me.chk_MentalEmotional_14, Me.chk_MentalEmotional_13, Me.chk_MentalEmotional_20, Me.chk_MentalEmotional_22, Me.chk_MentalEmotional_21, Me.chk_MentalEmotional_24, Me.chk_MentalEmotional_23, Me.chk_MentalEmotional_30, Me.chk_MentalEmotional_32, Me.chk_MentalEmotional_31, Me.chk_MentalEmotional_33, Me.lbl_20, Me.txt_MentalEmotional_Other, Me.lbl_25, Me.lbl_22, Me.chk_Speech_0, Me.chk_Speech_1, Me.lbl_21, Me.chk_Speech_2, Me.chk_Speech_3, Me.txt_SpeechOther, Me.chk_Breath_0, Me.chk_Breath_1, Me.lbl_23, Me.chk_Breath_2, Me.chk_Breath_3, Me.chk_Breath_4, Me.lbl_24, Me.txt_BreathOther, Me.lbl_26, Me.lbl_27, Me.txt_InitialPulse, Me.txt_OtherComments_Prelim, Me.chk_AtRisk_General_0, Me.chk_AtRisk_General_1, Me.lbl_28, Me.Chk_Speech_4, Me.Chk_Breath_5})
        Me.Detail.Height = 4.489588!
        Me.Detail.Name = "Detail"
        '
        'lbl_01
        '
        Me.lbl_01.Height = 0.1875!
        Me.lbl_01.HyperLink = Nothing
        Me.lbl_01.Left = 0!
        Me.lbl_01.MultiLine = false
        Me.lbl_01.Name = "lbl_01"
        Me.lbl_01.Style = "text-align: left; vertical-align: middle"
        Me.lbl_01.Text = "Date:"
        Me.lbl_01.Top = 0!
        Me.lbl_01.Width = 0.375!
        '
        'lbl_AssessDate
        '
        Me.lbl_AssessDate.Height = 0.1875!
        Me.lbl_AssessDate.HyperLink = Nothing
        Me.lbl_AssessDate.Left = 0.375!
        Me.lbl_AssessDate.MultiLine = false
        Me.lbl_AssessDate.Name = "lbl_AssessDate"
        Me.lbl_AssessDate.Style = "text-decoration: underline; vertical-align: middle"
        Me.lbl_AssessDate.Text = Nothing
        Me.lbl_AssessDate.Top = 0!
        Me.lbl_AssessDate.Width = 1.125!
        '
        'lbl_02
        '
        Me.lbl_02.Height = 0.1875!
        Me.lbl_02.HyperLink = Nothing
        Me.lbl_02.Left = 1.625!
        Me.lbl_02.MultiLine = false
        Me.lbl_02.Name = "lbl_02"
        Me.lbl_02.Style = "text-align: right; vertical-align: middle"
        Me.lbl_02.Text = "Time in:"
        Me.lbl_02.Top = 0!
        Me.lbl_02.Width = 0.5619999!
        '
        'lbl_TimeIn
        '
        Me.lbl_TimeIn.Height = 0.1875!
        Me.lbl_TimeIn.HyperLink = Nothing
        Me.lbl_TimeIn.Left = 2.25!
        Me.lbl_TimeIn.MultiLine = false
        Me.lbl_TimeIn.Name = "lbl_TimeIn"
        Me.lbl_TimeIn.Style = "text-decoration: underline; vertical-align: middle"
        Me.lbl_TimeIn.Text = Nothing
        Me.lbl_TimeIn.Top = 0!
        Me.lbl_TimeIn.Width = 1.062!
        '
        'lbl_Campus
        '
        Me.lbl_Campus.Height = 0.1875!
        Me.lbl_Campus.HyperLink = Nothing
        Me.lbl_Campus.Left = 4.134!
        Me.lbl_Campus.MultiLine = false
        Me.lbl_Campus.Name = "lbl_Campus"
        Me.lbl_Campus.Style = "text-decoration: underline; vertical-align: middle"
        Me.lbl_Campus.Text = Nothing
        Me.lbl_Campus.Top = 0!
        Me.lbl_Campus.Width = 3.188!
        '
        'lbl_03
        '
        Me.lbl_03.Height = 0.1875!
        Me.lbl_03.HyperLink = Nothing
        Me.lbl_03.Left = 3.5!
        Me.lbl_03.MultiLine = false
        Me.lbl_03.Name = "lbl_03"
        Me.lbl_03.Style = "text-align: right; vertical-align: middle"
        Me.lbl_03.Text = "Campus:"
        Me.lbl_03.Top = 0!
        Me.lbl_03.Width = 0.6249998!
        '
        'lbl_04
        '
        Me.lbl_04.Height = 0.1875!
        Me.lbl_04.HyperLink = Nothing
        Me.lbl_04.Left = 5.960464E-08!
        Me.lbl_04.Name = "lbl_04"
        Me.lbl_04.Style = "text-align: left; vertical-align: middle"
        Me.lbl_04.Text = "Reason for referral:"
        Me.lbl_04.Top = 0.25!
        Me.lbl_04.Width = 1.25!
        '
        'lbl_05
        '
        Me.lbl_05.Height = 0.1875!
        Me.lbl_05.HyperLink = Nothing
        Me.lbl_05.Left = 4.822001!
        Me.lbl_05.Name = "lbl_05"
        Me.lbl_05.Style = "text-align: right; vertical-align: middle"
        Me.lbl_05.Text = "Referred by:"
        Me.lbl_05.Top = 0.25!
        Me.lbl_05.Width = 0.8030001!
        '
        'lbl_06
        '
        Me.lbl_06.Height = 0.1875!
        Me.lbl_06.HyperLink = Nothing
        Me.lbl_06.Left = 0!
        Me.lbl_06.MultiLine = false
        Me.lbl_06.Name = "lbl_06"
        Me.lbl_06.Style = "text-align: left; vertical-align: middle"
        Me.lbl_06.Text = "Witness(es):"
        Me.lbl_06.Top = 0.597!
        Me.lbl_06.Width = 0.812!
        '
        'lbl_07
        '
        Me.lbl_07.Height = 0.1875!
        Me.lbl_07.HyperLink = Nothing
        Me.lbl_07.Left = 3.812!
        Me.lbl_07.MultiLine = false
        Me.lbl_07.Name = "lbl_07"
        Me.lbl_07.Style = "text-align: right; vertical-align: middle"
        Me.lbl_07.Text = "Administrator present:"
        Me.lbl_07.Top = 0.597!
        Me.lbl_07.Width = 1.438!
        '
        'txt_ReferBy
        '
        Me.txt_ReferBy.Height = 0.347!
        Me.txt_ReferBy.Left = 5.687!
        Me.txt_ReferBy.Name = "txt_ReferBy"
        Me.txt_ReferBy.Style = "ddo-char-set: 0"
        Me.txt_ReferBy.Text = Nothing
        Me.txt_ReferBy.Top = 0.25!
        Me.txt_ReferBy.Width = 1.635!
        '
        'txt_Witnesses
        '
        Me.txt_Witnesses.CanShrink = true
        Me.txt_Witnesses.Height = 0.1875!
        Me.txt_Witnesses.Left = 0.8119999!
        Me.txt_Witnesses.Name = "txt_Witnesses"
        Me.txt_Witnesses.Style = "ddo-char-set: 0"
        Me.txt_Witnesses.Text = Nothing
        Me.txt_Witnesses.Top = 0.597!
        Me.txt_Witnesses.Width = 3!
        '
        'txt_AdminPresent
        '
        Me.txt_AdminPresent.CanShrink = true
        Me.txt_AdminPresent.Height = 0.1875!
        Me.txt_AdminPresent.Left = 5.322!
        Me.txt_AdminPresent.Name = "txt_AdminPresent"
        Me.txt_AdminPresent.Style = "ddo-char-set: 0"
        Me.txt_AdminPresent.Text = Nothing
        Me.txt_AdminPresent.Top = 0.597!
        Me.txt_AdminPresent.Width = 2!
        '
        'txt_ReferReason
        '
        Me.txt_ReferReason.Height = 0.347!
        Me.txt_ReferReason.Left = 1.25!
        Me.txt_ReferReason.Name = "txt_ReferReason"
        Me.txt_ReferReason.Style = "ddo-char-set: 0"
        Me.txt_ReferReason.Text = Nothing
        Me.txt_ReferReason.Top = 0.25!
        Me.txt_ReferReason.Width = 3.5!
        '
        'lbl_08
        '
        Me.lbl_08.Height = 0.1875!
        Me.lbl_08.HyperLink = Nothing
        Me.lbl_08.Left = 0!
        Me.lbl_08.MultiLine = false
        Me.lbl_08.Name = "lbl_08"
        Me.lbl_08.Style = "text-align: left; vertical-align: middle"
        Me.lbl_08.Text = "Assessment location:"
        Me.lbl_08.Top = 0.7849999!
        Me.lbl_08.Width = 1.375!
        '
        'lbl_09
        '
        Me.lbl_09.Height = 0.1875!
        Me.lbl_09.HyperLink = Nothing
        Me.lbl_09.Left = 3.572!
        Me.lbl_09.MultiLine = false
        Me.lbl_09.Name = "lbl_09"
        Me.lbl_09.Style = "text-align: right; vertical-align: middle"
        Me.lbl_09.Text = "Unable to assess:"
        Me.lbl_09.Top = 0.7849999!
        Me.lbl_09.Width = 1.438!
        '
        'txt_AssessLocation
        '
        Me.txt_AssessLocation.CanShrink = true
        Me.txt_AssessLocation.Height = 0.1875!
        Me.txt_AssessLocation.Left = 1.375!
        Me.txt_AssessLocation.Name = "txt_AssessLocation"
        Me.txt_AssessLocation.Style = "ddo-char-set: 0"
        Me.txt_AssessLocation.Text = Nothing
        Me.txt_AssessLocation.Top = 0.7849999!
        Me.txt_AssessLocation.Width = 2.187!
        '
        'chk_Assess_Refused
        '
        Me.chk_Assess_Refused.Height = 0.2!
        Me.chk_Assess_Refused.Left = 5.072!
        Me.chk_Assess_Refused.Name = "chk_Assess_Refused"
        Me.chk_Assess_Refused.Style = ""
        Me.chk_Assess_Refused.Text = "Refused"
        Me.chk_Assess_Refused.Top = 0.7849999!
        Me.chk_Assess_Refused.Width = 0.8750005!
        '
        'chk_Assess_UnCoop
        '
        Me.chk_Assess_UnCoop.Height = 0.2!
        Me.chk_Assess_UnCoop.Left = 5.947001!
        Me.chk_Assess_UnCoop.Name = "chk_Assess_UnCoop"
        Me.chk_Assess_UnCoop.Style = ""
        Me.chk_Assess_UnCoop.Text = "Uncooperative"
        Me.chk_Assess_UnCoop.Top = 0.7849999!
        Me.chk_Assess_UnCoop.Width = 1.375!
        '
        'chk_Arrived_0
        '
        Me.chk_Arrived_0.Height = 0.2!
        Me.chk_Arrived_0.Left = 1.125!
        Me.chk_Arrived_0.Name = "chk_Arrived_0"
        Me.chk_Arrived_0.Style = ""
        Me.chk_Arrived_0.Text = "Drove self"
        Me.chk_Arrived_0.Top = 0.9719999!
        Me.chk_Arrived_0.Width = 0.937!
        '
        'chk_Arrived_1
        '
        Me.chk_Arrived_1.Height = 0.2!
        Me.chk_Arrived_1.Left = 2.125!
        Me.chk_Arrived_1.Name = "chk_Arrived_1"
        Me.chk_Arrived_1.Style = ""
        Me.chk_Arrived_1.Text = "Rode with someone else"
        Me.chk_Arrived_1.Top = 0.9590001!
        Me.chk_Arrived_1.Width = 1.812!
        '
        'lbl_10
        '
        Me.lbl_10.Height = 0.1875!
        Me.lbl_10.HyperLink = Nothing
        Me.lbl_10.Left = 0!
        Me.lbl_10.MultiLine = false
        Me.lbl_10.Name = "lbl_10"
        Me.lbl_10.Style = "text-align: left; vertical-align: middle"
        Me.lbl_10.Text = "Came to school:"
        Me.lbl_10.Top = 0.9719999!
        Me.lbl_10.Width = 1.125!
        '
        'chk_Arrived_2
        '
        Me.chk_Arrived_2.Height = 0.2!
        Me.chk_Arrived_2.Left = 3.937!
        Me.chk_Arrived_2.Name = "chk_Arrived_2"
        Me.chk_Arrived_2.Style = ""
        Me.chk_Arrived_2.Text = "Came on bus"
        Me.chk_Arrived_2.Top = 0.9719999!
        Me.chk_Arrived_2.Width = 1.812!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0!
        Me.Line1.LineWeight = 1!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.222!
        Me.Line1.Width = 7.312!
        Me.Line1.X1 = 0!
        Me.Line1.X2 = 7.312!
        Me.Line1.Y1 = 1.222!
        Me.Line1.Y2 = 1.222!
        '
        'chk_InitQuestion_1
        '
        Me.chk_InitQuestion_1.Height = 0.2!
        Me.chk_InitQuestion_1.Left = 2.375!
        Me.chk_InitQuestion_1.Name = "chk_InitQuestion_1"
        Me.chk_InitQuestion_1.Style = ""
        Me.chk_InitQuestion_1.Text = "Yes"
        Me.chk_InitQuestion_1.Top = 1.285!
        Me.chk_InitQuestion_1.Width = 0.6250002!
        '
        'chk_InitQuestion_0
        '
        Me.chk_InitQuestion_0.Height = 0.2!
        Me.chk_InitQuestion_0.Left = 3.01!
        Me.chk_InitQuestion_0.Name = "chk_InitQuestion_0"
        Me.chk_InitQuestion_0.Style = ""
        Me.chk_InitQuestion_0.Text = "No"
        Me.chk_InitQuestion_0.Top = 1.285!
        Me.chk_InitQuestion_0.Width = 0.4279997!
        '
        'lbl_11
        '
        Me.lbl_11.Height = 0.1875!
        Me.lbl_11.HyperLink = Nothing
        Me.lbl_11.Left = 0!
        Me.lbl_11.MultiLine = false
        Me.lbl_11.Name = "lbl_11"
        Me.lbl_11.Style = "text-align: left; vertical-align: middle"
        Me.lbl_11.Text = "Correctly states DOB and school ID:"
        Me.lbl_11.Top = 1.285!
        Me.lbl_11.Width = 2.312!
        '
        'txt_IllnessInjury
        '
        Me.txt_IllnessInjury.CanShrink = true
        Me.txt_IllnessInjury.Height = 0.1875!
        Me.txt_IllnessInjury.Left = 1.937!
        Me.txt_IllnessInjury.Name = "txt_IllnessInjury"
        Me.txt_IllnessInjury.Style = "ddo-char-set: 0"
        Me.txt_IllnessInjury.Text = Nothing
        Me.txt_IllnessInjury.Top = 1.472!
        Me.txt_IllnessInjury.Width = 4.563!
        '
        'lbl_12
        '
        Me.lbl_12.Height = 0.1875!
        Me.lbl_12.HyperLink = Nothing
        Me.lbl_12.Left = 1.192093E-07!
        Me.lbl_12.MultiLine = false
        Me.lbl_12.Name = "lbl_12"
        Me.lbl_12.Style = "text-align: left; vertical-align: middle"
        Me.lbl_12.Text = "Current/Chronic Illness/Injury:"
        Me.lbl_12.Top = 1.472!
        Me.lbl_12.Width = 1.937!
        '
        'chk_IllnessInjuryDenies
        '
        Me.chk_IllnessInjuryDenies.Height = 0.2!
        Me.chk_IllnessInjuryDenies.Left = 6.625!
        Me.chk_IllnessInjuryDenies.Name = "chk_IllnessInjuryDenies"
        Me.chk_IllnessInjuryDenies.Style = ""
        Me.chk_IllnessInjuryDenies.Text = "Denies"
        Me.chk_IllnessInjuryDenies.Top = 1.472!
        Me.chk_IllnessInjuryDenies.Width = 0.6869998!
        '
        'txt_Medications
        '
        Me.txt_Medications.CanShrink = true
        Me.txt_Medications.Height = 0.1875!
        Me.txt_Medications.Left = 0.8750001!
        Me.txt_Medications.Name = "txt_Medications"
        Me.txt_Medications.Style = "ddo-char-set: 0"
        Me.txt_Medications.Text = Nothing
        Me.txt_Medications.Top = 1.672!
        Me.txt_Medications.Width = 3.375!
        '
        'lbl_13
        '
        Me.lbl_13.Height = 0.1875!
        Me.lbl_13.HyperLink = Nothing
        Me.lbl_13.Left = 0!
        Me.lbl_13.MultiLine = false
        Me.lbl_13.Name = "lbl_13"
        Me.lbl_13.Style = "text-align: left; vertical-align: middle"
        Me.lbl_13.Text = "Medications:"
        Me.lbl_13.Top = 1.659709!
        Me.lbl_13.Width = 0.8750001!
        '
        'chk_MedicationsDenies
        '
        Me.chk_MedicationsDenies.Height = 0.2!
        Me.chk_MedicationsDenies.Left = 6.625!
        Me.chk_MedicationsDenies.Name = "chk_MedicationsDenies"
        Me.chk_MedicationsDenies.Style = ""
        Me.chk_MedicationsDenies.Text = "Denies"
        Me.chk_MedicationsDenies.Top = 1.659709!
        Me.chk_MedicationsDenies.Width = 0.6869998!
        '
        'lbl_14
        '
        Me.lbl_14.Height = 0.1875!
        Me.lbl_14.HyperLink = Nothing
        Me.lbl_14.Left = 4.312!
        Me.lbl_14.MultiLine = false
        Me.lbl_14.Name = "lbl_14"
        Me.lbl_14.Style = "text-align: right; vertical-align: middle"
        Me.lbl_14.Text = "Time taken last:"
        Me.lbl_14.Top = 1.66!
        Me.lbl_14.Width = 1.062!
        '
        'txt_MedicationsTime
        '
        Me.txt_MedicationsTime.Height = 0.1875!
        Me.txt_MedicationsTime.HyperLink = Nothing
        Me.txt_MedicationsTime.Left = 5.437!
        Me.txt_MedicationsTime.MultiLine = false
        Me.txt_MedicationsTime.Name = "txt_MedicationsTime"
        Me.txt_MedicationsTime.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_MedicationsTime.Text = Nothing
        Me.txt_MedicationsTime.Top = 1.66!
        Me.txt_MedicationsTime.Width = 1.062!
        '
        'lbl_15
        '
        Me.lbl_15.Height = 0.1875!
        Me.lbl_15.HyperLink = Nothing
        Me.lbl_15.Left = 0!
        Me.lbl_15.MultiLine = false
        Me.lbl_15.Name = "lbl_15"
        Me.lbl_15.Style = "text-align: left; vertical-align: middle"
        Me.lbl_15.Text = "Time ate last:"
        Me.lbl_15.Top = 1.847!
        Me.lbl_15.Width = 0.8750001!
        '
        'txt_TimeAteLast
        '
        Me.txt_TimeAteLast.Height = 0.1875!
        Me.txt_TimeAteLast.HyperLink = Nothing
        Me.txt_TimeAteLast.Left = 0.8750001!
        Me.txt_TimeAteLast.MultiLine = false
        Me.txt_TimeAteLast.Name = "txt_TimeAteLast"
        Me.txt_TimeAteLast.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_TimeAteLast.Text = Nothing
        Me.txt_TimeAteLast.Top = 1.86!
        Me.txt_TimeAteLast.Width = 0.812!
        '
        'lbl_16
        '
        Me.lbl_16.Height = 0.1875!
        Me.lbl_16.HyperLink = Nothing
        Me.lbl_16.Left = 1.687!
        Me.lbl_16.MultiLine = false
        Me.lbl_16.Name = "lbl_16"
        Me.lbl_16.Style = "text-align: right; vertical-align: middle"
        Me.lbl_16.Text = "What:"
        Me.lbl_16.Top = 1.847!
        Me.lbl_16.Width = 0.447!
        '
        'txt_AteWhat
        '
        Me.txt_AteWhat.CanShrink = true
        Me.txt_AteWhat.Height = 0.1875!
        Me.txt_AteWhat.Left = 2.134!
        Me.txt_AteWhat.Name = "txt_AteWhat"
        Me.txt_AteWhat.Style = "ddo-char-set: 0"
        Me.txt_AteWhat.Text = Nothing
        Me.txt_AteWhat.Top = 1.86!
        Me.txt_AteWhat.Width = 1.991!
        '
        'lbl_17
        '
        Me.lbl_17.Height = 0.1875!
        Me.lbl_17.HyperLink = Nothing
        Me.lbl_17.Left = 4.062!
        Me.lbl_17.MultiLine = false
        Me.lbl_17.Name = "lbl_17"
        Me.lbl_17.Style = "text-align: right; vertical-align: middle"
        Me.lbl_17.Text = "Time slept last:"
        Me.lbl_17.Top = 1.847!
        Me.lbl_17.Width = 1.062!
        '
        'txt_TimeSleptLast
        '
        Me.txt_TimeSleptLast.Height = 0.1875!
        Me.txt_TimeSleptLast.HyperLink = Nothing
        Me.txt_TimeSleptLast.Left = 5.125!
        Me.txt_TimeSleptLast.MultiLine = false
        Me.txt_TimeSleptLast.Name = "txt_TimeSleptLast"
        Me.txt_TimeSleptLast.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_TimeSleptLast.Text = Nothing
        Me.txt_TimeSleptLast.Top = 1.86!
        Me.txt_TimeSleptLast.Width = 0.8749995!
        '
        'lbl_18
        '
        Me.lbl_18.Height = 0.1875!
        Me.lbl_18.HyperLink = Nothing
        Me.lbl_18.Left = 6.008501!
        Me.lbl_18.MultiLine = false
        Me.lbl_18.Name = "lbl_18"
        Me.lbl_18.Style = "text-align: right; vertical-align: middle"
        Me.lbl_18.Text = "# hrs.:"
        Me.lbl_18.Top = 1.86!
        Me.lbl_18.Width = 0.5004997!
        '
        'txt_SleptHours
        '
        Me.txt_SleptHours.Height = 0.1875!
        Me.txt_SleptHours.HyperLink = Nothing
        Me.txt_SleptHours.Left = 6.52!
        Me.txt_SleptHours.MultiLine = false
        Me.txt_SleptHours.Name = "txt_SleptHours"
        Me.txt_SleptHours.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_SleptHours.Text = Nothing
        Me.txt_SleptHours.Top = 1.86!
        Me.txt_SleptHours.Width = 0.802!
        '
        'lbl_19
        '
        Me.lbl_19.Height = 0.1875!
        Me.lbl_19.HyperLink = Nothing
        Me.lbl_19.Left = 0!
        Me.lbl_19.MultiLine = false
        Me.lbl_19.Name = "lbl_19"
        Me.lbl_19.Style = "font-weight: bold; text-align: left; vertical-align: middle"
        Me.lbl_19.Text = "Mental/Emotional Status"
        Me.lbl_19.Top = 2.097!
        Me.lbl_19.Width = 2!
        '
        'chk_MentalEmotional_00
        '
        Me.chk_MentalEmotional_00.Height = 0.2!
        Me.chk_MentalEmotional_00.Left = 0.06400001!
        Me.chk_MentalEmotional_00.Name = "chk_MentalEmotional_00"
        Me.chk_MentalEmotional_00.Style = ""
        Me.chk_MentalEmotional_00.Text = "Alert"
        Me.chk_MentalEmotional_00.Top = 2.284!
        Me.chk_MentalEmotional_00.Width = 1.436!
        '
        'chk_MentalEmotional_02
        '
        Me.chk_MentalEmotional_02.Height = 0.2!
        Me.chk_MentalEmotional_02.Left = 2.939!
        Me.chk_MentalEmotional_02.Name = "chk_MentalEmotional_02"
        Me.chk_MentalEmotional_02.Style = ""
        Me.chk_MentalEmotional_02.Text = "Confused"
        Me.chk_MentalEmotional_02.Top = 2.285!
        Me.chk_MentalEmotional_02.Width = 1.436!
        '
        'chk_MentalEmotional_01
        '
        Me.chk_MentalEmotional_01.Height = 0.2!
        Me.chk_MentalEmotional_01.Left = 1.5!
        Me.chk_MentalEmotional_01.Name = "chk_MentalEmotional_01"
        Me.chk_MentalEmotional_01.Style = ""
        Me.chk_MentalEmotional_01.Text = "Anxious"
        Me.chk_MentalEmotional_01.Top = 2.285!
        Me.chk_MentalEmotional_01.Width = 1.438!
        '
        'chk_MentalEmotional_04
        '
        Me.chk_MentalEmotional_04.Height = 0.2!
        Me.chk_MentalEmotional_04.Left = 5.812!
        Me.chk_MentalEmotional_04.Name = "chk_MentalEmotional_04"
        Me.chk_MentalEmotional_04.Style = ""
        Me.chk_MentalEmotional_04.Text = "Depressed"
        Me.chk_MentalEmotional_04.Top = 2.285!
        Me.chk_MentalEmotional_04.Width = 1.436!
        '
        'chk_MentalEmotional_03
        '
        Me.chk_MentalEmotional_03.Height = 0.2!
        Me.chk_MentalEmotional_03.Left = 4.375!
        Me.chk_MentalEmotional_03.Name = "chk_MentalEmotional_03"
        Me.chk_MentalEmotional_03.Style = ""
        Me.chk_MentalEmotional_03.Text = "Dazed"
        Me.chk_MentalEmotional_03.Top = 2.285!
        Me.chk_MentalEmotional_03.Width = 1.436!
        '
        'chk_MentalEmotional_10
        '
        Me.chk_MentalEmotional_10.Height = 0.2!
        Me.chk_MentalEmotional_10.Left = 0.064!
        Me.chk_MentalEmotional_10.Name = "chk_MentalEmotional_10"
        Me.chk_MentalEmotional_10.Style = ""
        Me.chk_MentalEmotional_10.Text = "Distant look"
        Me.chk_MentalEmotional_10.Top = 2.485!
        Me.chk_MentalEmotional_10.Width = 1.436!
        '
        'chk_MentalEmotional_12
        '
        Me.chk_MentalEmotional_12.Height = 0.2!
        Me.chk_MentalEmotional_12.Left = 2.941!
        Me.chk_MentalEmotional_12.Name = "chk_MentalEmotional_12"
        Me.chk_MentalEmotional_12.Style = ""
        Me.chk_MentalEmotional_12.Text = "Drowsy"
        Me.chk_MentalEmotional_12.Top = 2.484!
        Me.chk_MentalEmotional_12.Width = 1.436!
        '
        'chk_MentalEmotional_11
        '
        Me.chk_MentalEmotional_11.Height = 0.2!
        Me.chk_MentalEmotional_11.Left = 1.502!
        Me.chk_MentalEmotional_11.Name = "chk_MentalEmotional_11"
        Me.chk_MentalEmotional_11.Style = ""
        Me.chk_MentalEmotional_11.Text = "Distorted time"
        Me.chk_MentalEmotional_11.Top = 2.484!
        Me.chk_MentalEmotional_11.Width = 1.438!
        '
        'chk_MentalEmotional_14
        '
        Me.chk_MentalEmotional_14.Height = 0.2!
        Me.chk_MentalEmotional_14.Left = 5.814!
        Me.chk_MentalEmotional_14.Name = "chk_MentalEmotional_14"
        Me.chk_MentalEmotional_14.Style = ""
        Me.chk_MentalEmotional_14.Text = "Excited"
        Me.chk_MentalEmotional_14.Top = 2.484!
        Me.chk_MentalEmotional_14.Width = 1.436001!
        '
        'chk_MentalEmotional_13
        '
        Me.chk_MentalEmotional_13.Height = 0.2!
        Me.chk_MentalEmotional_13.Left = 4.377!
        Me.chk_MentalEmotional_13.Name = "chk_MentalEmotional_13"
        Me.chk_MentalEmotional_13.Style = ""
        Me.chk_MentalEmotional_13.Text = "Euphoric"
        Me.chk_MentalEmotional_13.Top = 2.484!
        Me.chk_MentalEmotional_13.Width = 1.436!
        '
        'chk_MentalEmotional_20
        '
        Me.chk_MentalEmotional_20.Height = 0.2!
        Me.chk_MentalEmotional_20.Left = 0.06699991!
        Me.chk_MentalEmotional_20.Name = "chk_MentalEmotional_20"
        Me.chk_MentalEmotional_20.Style = ""
        Me.chk_MentalEmotional_20.Text = "Hallucinating"
        Me.chk_MentalEmotional_20.Top = 2.683!
        Me.chk_MentalEmotional_20.Width = 1.436!
        '
        'chk_MentalEmotional_22
        '
        Me.chk_MentalEmotional_22.Height = 0.2!
        Me.chk_MentalEmotional_22.Left = 2.942!
        Me.chk_MentalEmotional_22.Name = "chk_MentalEmotional_22"
        Me.chk_MentalEmotional_22.Style = ""
        Me.chk_MentalEmotional_22.Text = "Lethargic"
        Me.chk_MentalEmotional_22.Top = 2.684!
        Me.chk_MentalEmotional_22.Width = 1.436!
        '
        'chk_MentalEmotional_21
        '
        Me.chk_MentalEmotional_21.Height = 0.2!
        Me.chk_MentalEmotional_21.Left = 1.503!
        Me.chk_MentalEmotional_21.Name = "chk_MentalEmotional_21"
        Me.chk_MentalEmotional_21.Style = ""
        Me.chk_MentalEmotional_21.Text = "Jittery"
        Me.chk_MentalEmotional_21.Top = 2.684!
        Me.chk_MentalEmotional_21.Width = 1.438!
        '
        'chk_MentalEmotional_24
        '
        Me.chk_MentalEmotional_24.Height = 0.2!
        Me.chk_MentalEmotional_24.Left = 5.815001!
        Me.chk_MentalEmotional_24.Name = "chk_MentalEmotional_24"
        Me.chk_MentalEmotional_24.Style = ""
        Me.chk_MentalEmotional_24.Text = "Paranoid"
        Me.chk_MentalEmotional_24.Top = 2.684!
        Me.chk_MentalEmotional_24.Width = 1.436001!
        '
        'chk_MentalEmotional_23
        '
        Me.chk_MentalEmotional_23.Height = 0.2!
        Me.chk_MentalEmotional_23.Left = 4.378!
        Me.chk_MentalEmotional_23.Name = "chk_MentalEmotional_23"
        Me.chk_MentalEmotional_23.Style = ""
        Me.chk_MentalEmotional_23.Text = "Oriented x3"
        Me.chk_MentalEmotional_23.Top = 2.684!
        Me.chk_MentalEmotional_23.Width = 1.436!
        '
        'chk_MentalEmotional_30
        '
        Me.chk_MentalEmotional_30.Height = 0.2!
        Me.chk_MentalEmotional_30.Left = 0.067!
        Me.chk_MentalEmotional_30.Name = "chk_MentalEmotional_30"
        Me.chk_MentalEmotional_30.Style = ""
        Me.chk_MentalEmotional_30.Text = "Poor hygiene"
        Me.chk_MentalEmotional_30.Top = 2.884!
        Me.chk_MentalEmotional_30.Width = 1.436!
        '
        'chk_MentalEmotional_32
        '
        Me.chk_MentalEmotional_32.Height = 0.2!
        Me.chk_MentalEmotional_32.Left = 2.938!
        Me.chk_MentalEmotional_32.Name = "chk_MentalEmotional_32"
        Me.chk_MentalEmotional_32.Style = ""
        Me.chk_MentalEmotional_32.Text = "Scared"
        Me.chk_MentalEmotional_32.Top = 2.883!
        Me.chk_MentalEmotional_32.Width = 1.436!
        '
        'chk_MentalEmotional_31
        '
        Me.chk_MentalEmotional_31.Height = 0.2!
        Me.chk_MentalEmotional_31.Left = 1.499!
        Me.chk_MentalEmotional_31.Name = "chk_MentalEmotional_31"
        Me.chk_MentalEmotional_31.Style = ""
        Me.chk_MentalEmotional_31.Text = "Relaxed"
        Me.chk_MentalEmotional_31.Top = 2.883!
        Me.chk_MentalEmotional_31.Width = 1.438!
        '
        'chk_MentalEmotional_33
        '
        Me.chk_MentalEmotional_33.Height = 0.2!
        Me.chk_MentalEmotional_33.Left = 4.374!
        Me.chk_MentalEmotional_33.Name = "chk_MentalEmotional_33"
        Me.chk_MentalEmotional_33.Style = ""
        Me.chk_MentalEmotional_33.Text = "Sleepy"
        Me.chk_MentalEmotional_33.Top = 2.883!
        Me.chk_MentalEmotional_33.Width = 1.436!
        '
        'lbl_20
        '
        Me.lbl_20.Height = 0.1875!
        Me.lbl_20.HyperLink = Nothing
        Me.lbl_20.Left = 0.187!
        Me.lbl_20.MultiLine = false
        Me.lbl_20.Name = "lbl_20"
        Me.lbl_20.Style = "text-align: left; vertical-align: middle"
        Me.lbl_20.Text = "Other:"
        Me.lbl_20.Top = 3.097!
        Me.lbl_20.Width = 0.438!
        '
        'txt_MentalEmotional_Other
        '
        Me.txt_MentalEmotional_Other.CanShrink = true
        Me.txt_MentalEmotional_Other.Height = 0.1875!
        Me.txt_MentalEmotional_Other.Left = 0.6250001!
        Me.txt_MentalEmotional_Other.Name = "txt_MentalEmotional_Other"
        Me.txt_MentalEmotional_Other.Style = "ddo-char-set: 0"
        Me.txt_MentalEmotional_Other.Text = Nothing
        Me.txt_MentalEmotional_Other.Top = 3.097!
        Me.txt_MentalEmotional_Other.Width = 6.623!
        '
        'lbl_25
        '
        Me.lbl_25.Height = 0.1875!
        Me.lbl_25.HyperLink = Nothing
        Me.lbl_25.Left = 0!
        Me.lbl_25.MultiLine = false
        Me.lbl_25.Name = "lbl_25"
        Me.lbl_25.Style = "text-align: left; vertical-align: middle"
        Me.lbl_25.Text = "Came to school:"
        Me.lbl_25.Top = 0.9719999!
        Me.lbl_25.Width = 1.125!
        '
        'lbl_22
        '
        Me.lbl_22.Height = 0.1875!
        Me.lbl_22.HyperLink = Nothing
        Me.lbl_22.Left = 4.562!
        Me.lbl_22.MultiLine = false
        Me.lbl_22.Name = "lbl_22"
        Me.lbl_22.Style = "text-align: left; vertical-align: middle"
        Me.lbl_22.Text = "Other:"
        Me.lbl_22.Top = 3.348!
        Me.lbl_22.Width = 0.438!
        '
        'chk_Speech_0
        '
        Me.chk_Speech_0.Height = 0.2!
        Me.chk_Speech_0.Left = 0.6250001!
        Me.chk_Speech_0.Name = "chk_Speech_0"
        Me.chk_Speech_0.Style = ""
        Me.chk_Speech_0.Text = "Rapid"
        Me.chk_Speech_0.Top = 3.347!
        Me.chk_Speech_0.Width = 0.687!
        '
        'chk_Speech_1
        '
        Me.chk_Speech_1.Height = 0.2!
        Me.chk_Speech_1.Left = 1.312!
        Me.chk_Speech_1.Name = "chk_Speech_1"
        Me.chk_Speech_1.Style = ""
        Me.chk_Speech_1.Text = "Raspy"
        Me.chk_Speech_1.Top = 3.348!
        Me.chk_Speech_1.Width = 0.687!
        '
        'lbl_21
        '
        Me.lbl_21.Height = 0.1875!
        Me.lbl_21.HyperLink = Nothing
        Me.lbl_21.Left = 0!
        Me.lbl_21.MultiLine = false
        Me.lbl_21.Name = "lbl_21"
        Me.lbl_21.Style = "font-weight: bold; text-align: left; vertical-align: middle"
        Me.lbl_21.Text = "Speech"
        Me.lbl_21.Top = 3.347!
        Me.lbl_21.Width = 0.562!
        '
        'chk_Speech_2
        '
        Me.chk_Speech_2.Height = 0.2!
        Me.chk_Speech_2.Left = 2.005!
        Me.chk_Speech_2.Name = "chk_Speech_2"
        Me.chk_Speech_2.Style = ""
        Me.chk_Speech_2.Text = "Slow"
        Me.chk_Speech_2.Top = 3.347!
        Me.chk_Speech_2.Width = 0.6200001!
        '
        'chk_Speech_3
        '
        Me.chk_Speech_3.Height = 0.2!
        Me.chk_Speech_3.Left = 2.635!
        Me.chk_Speech_3.Name = "chk_Speech_3"
        Me.chk_Speech_3.Style = ""
        Me.chk_Speech_3.Text = "Slurred"
        Me.chk_Speech_3.Top = 3.347!
        Me.chk_Speech_3.Width = 0.7400002!
        '
        'txt_SpeechOther
        '
        Me.txt_SpeechOther.CanShrink = true
        Me.txt_SpeechOther.Height = 0.1875!
        Me.txt_SpeechOther.Left = 5!
        Me.txt_SpeechOther.Name = "txt_SpeechOther"
        Me.txt_SpeechOther.Style = "ddo-char-set: 0"
        Me.txt_SpeechOther.Text = Nothing
        Me.txt_SpeechOther.Top = 3.348!
        Me.txt_SpeechOther.Width = 2.251!
        '
        'chk_Breath_0
        '
        Me.chk_Breath_0.Height = 0.2!
        Me.chk_Breath_0.Left = 0.9270002!
        Me.chk_Breath_0.Name = "chk_Breath_0"
        Me.chk_Breath_0.Style = ""
        Me.chk_Breath_0.Text = "Chemical"
        Me.chk_Breath_0.Top = 3.597!
        Me.chk_Breath_0.Width = 0.8849998!
        '
        'chk_Breath_1
        '
        Me.chk_Breath_1.Height = 0.2!
        Me.chk_Breath_1.Left = 1.864!
        Me.chk_Breath_1.Name = "chk_Breath_1"
        Me.chk_Breath_1.Style = ""
        Me.chk_Breath_1.Text = "ETOH-like"
        Me.chk_Breath_1.Top = 3.597!
        Me.chk_Breath_1.Width = 0.875!
        '
        'lbl_23
        '
        Me.lbl_23.Height = 0.1875!
        Me.lbl_23.HyperLink = Nothing
        Me.lbl_23.Left = 0!
        Me.lbl_23.MultiLine = false
        Me.lbl_23.Name = "lbl_23"
        Me.lbl_23.Style = "font-weight: bold; text-align: left; vertical-align: middle"
        Me.lbl_23.Text = "Breath odor"
        Me.lbl_23.Top = 3.597!
        Me.lbl_23.Width = 0.8750001!
        '
        'chk_Breath_2
        '
        Me.chk_Breath_2.Height = 0.2!
        Me.chk_Breath_2.Left = 2.802!
        Me.chk_Breath_2.Name = "chk_Breath_2"
        Me.chk_Breath_2.Style = ""
        Me.chk_Breath_2.Text = "Marijuana-like"
        Me.chk_Breath_2.Top = 3.597!
        Me.chk_Breath_2.Width = 1.068!
        '
        'chk_Breath_3
        '
        Me.chk_Breath_3.Height = 0.2!
        Me.chk_Breath_3.Left = 3.937!
        Me.chk_Breath_3.Name = "chk_Breath_3"
        Me.chk_Breath_3.Style = ""
        Me.chk_Breath_3.Text = "Rancid"
        Me.chk_Breath_3.Top = 3.597!
        Me.chk_Breath_3.Width = 0.7499998!
        '
        'chk_Breath_4
        '
        Me.chk_Breath_4.Height = 0.2!
        Me.chk_Breath_4.Left = 4.75!
        Me.chk_Breath_4.Name = "chk_Breath_4"
        Me.chk_Breath_4.Style = ""
        Me.chk_Breath_4.Text = "Sweet"
        Me.chk_Breath_4.Top = 3.585!
        Me.chk_Breath_4.Width = 0.6870005!
        '
        'lbl_24
        '
        Me.lbl_24.Height = 0.1875!
        Me.lbl_24.HyperLink = Nothing
        Me.lbl_24.Left = 0.187!
        Me.lbl_24.MultiLine = false
        Me.lbl_24.Name = "lbl_24"
        Me.lbl_24.Style = "text-align: left; vertical-align: middle"
        Me.lbl_24.Text = "Other:"
        Me.lbl_24.Top = 3.785!
        Me.lbl_24.Width = 0.438!
        '
        'txt_BreathOther
        '
        Me.txt_BreathOther.CanShrink = true
        Me.txt_BreathOther.Height = 0.1875!
        Me.txt_BreathOther.Left = 0.6250001!
        Me.txt_BreathOther.Name = "txt_BreathOther"
        Me.txt_BreathOther.Style = "ddo-char-set: 0"
        Me.txt_BreathOther.Text = Nothing
        Me.txt_BreathOther.Top = 3.797!
        Me.txt_BreathOther.Width = 6.626!
        '
        'lbl_26
        '
        Me.lbl_26.Height = 0.1875!
        Me.lbl_26.HyperLink = Nothing
        Me.lbl_26.Left = 0!
        Me.lbl_26.MultiLine = false
        Me.lbl_26.Name = "lbl_26"
        Me.lbl_26.Style = "font-weight: bold; text-align: left; vertical-align: middle"
        Me.lbl_26.Text = "Initial Pulse:"
        Me.lbl_26.Top = 4.035001!
        Me.lbl_26.Width = 0.875!
        '
        'lbl_27
        '
        Me.lbl_27.Height = 0.1875!
        Me.lbl_27.HyperLink = Nothing
        Me.lbl_27.Left = 1.375!
        Me.lbl_27.MultiLine = false
        Me.lbl_27.Name = "lbl_27"
        Me.lbl_27.Style = "font-weight: bold; text-align: left; vertical-align: middle"
        Me.lbl_27.Text = "Other comments:"
        Me.lbl_27.Top = 4.035001!
        Me.lbl_27.Width = 1.187!
        '
        'txt_InitialPulse
        '
        Me.txt_InitialPulse.Height = 0.1875!
        Me.txt_InitialPulse.HyperLink = Nothing
        Me.txt_InitialPulse.Left = 0.8750001!
        Me.txt_InitialPulse.MultiLine = false
        Me.txt_InitialPulse.Name = "txt_InitialPulse"
        Me.txt_InitialPulse.Style = "text-decoration: underline; vertical-align: middle"
        Me.txt_InitialPulse.Text = Nothing
        Me.txt_InitialPulse.Top = 4.035001!
        Me.txt_InitialPulse.Width = 0.3749999!
        '
        'txt_OtherComments_Prelim
        '
        Me.txt_OtherComments_Prelim.CanShrink = true
        Me.txt_OtherComments_Prelim.Height = 0.1875!
        Me.txt_OtherComments_Prelim.Left = 2.564!
        Me.txt_OtherComments_Prelim.Name = "txt_OtherComments_Prelim"
        Me.txt_OtherComments_Prelim.Style = "ddo-char-set: 0"
        Me.txt_OtherComments_Prelim.Text = Nothing
        Me.txt_OtherComments_Prelim.Top = 4.035001!
        Me.txt_OtherComments_Prelim.Width = 4.687!
        '
        'chk_AtRisk_General_0
        '
        Me.chk_AtRisk_General_0.Height = 0.2!
        Me.chk_AtRisk_General_0.Left = 6.82!
        Me.chk_AtRisk_General_0.Name = "chk_AtRisk_General_0"
        Me.chk_AtRisk_General_0.Style = ""
        Me.chk_AtRisk_General_0.Text = "No"
        Me.chk_AtRisk_General_0.Top = 4.222003!
        Me.chk_AtRisk_General_0.Width = 0.4279997!
        '
        'chk_AtRisk_General_1
        '
        Me.chk_AtRisk_General_1.Height = 0.2!
        Me.chk_AtRisk_General_1.Left = 6.186!
        Me.chk_AtRisk_General_1.Name = "chk_AtRisk_General_1"
        Me.chk_AtRisk_General_1.Style = ""
        Me.chk_AtRisk_General_1.Text = "Yes"
        Me.chk_AtRisk_General_1.Top = 4.222003!
        Me.chk_AtRisk_General_1.Width = 0.6250001!
        '
        'lbl_28
        '
        Me.lbl_28.Height = 0.2000003!
        Me.lbl_28.HyperLink = Nothing
        Me.lbl_28.Left = 5.123!
        Me.lbl_28.MultiLine = false
        Me.lbl_28.Name = "lbl_28"
        Me.lbl_28.Style = "font-size: 14.25pt; font-weight: bold; text-align: right; vertical-align: middle"
        Me.lbl_28.Text = "AT RISK"
        Me.lbl_28.Top = 4.222003!
        Me.lbl_28.Width = 0.9369998!
        '
        'Chk_Speech_4
        '
        Me.Chk_Speech_4.Height = 0.2!
        Me.Chk_Speech_4.Left = 3.375!
        Me.Chk_Speech_4.Name = "Chk_Speech_4"
        Me.Chk_Speech_4.Style = ""
        Me.Chk_Speech_4.Text = "None of these"
        Me.Chk_Speech_4.Top = 3.348!
        Me.Chk_Speech_4.Width = 1.125!
        '
        'Chk_Breath_5
        '
        Me.Chk_Breath_5.Height = 0.2!
        Me.Chk_Breath_5.Left = 5.51!
        Me.Chk_Breath_5.Name = "Chk_Breath_5"
        Me.Chk_Breath_5.Style = ""
        Me.Chk_Breath_5.Text = "None of these"
        Me.Chk_Breath_5.Top = 3.597!
        Me.Chk_Breath_5.Width = 1.24!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptImpAss_Gen
        '
        Me.MasterReport = false
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.376!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal" & _ 
                    "; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali"& _ 
                    "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_01,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_AssessDate,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_02,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_TimeIn,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_Campus,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_03,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_04,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_05,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_06,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_07,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_ReferBy,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_Witnesses,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_AdminPresent,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_ReferReason,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_08,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_09,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_AssessLocation,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Assess_Refused,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Assess_UnCoop,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Arrived_0,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Arrived_1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_10,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Arrived_2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_InitQuestion_1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_InitQuestion_0,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_11,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_IllnessInjury,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_12,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_IllnessInjuryDenies,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_Medications,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_13,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MedicationsDenies,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_14,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_MedicationsTime,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_15,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_TimeAteLast,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_16,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_AteWhat,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_17,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_TimeSleptLast,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_18,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_SleptHours,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_19,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_00,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_02,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_01,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_04,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_03,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_10,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_12,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_11,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_14,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_13,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_20,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_22,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_21,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_24,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_23,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_30,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_32,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_31,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_MentalEmotional_33,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_20,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_MentalEmotional_Other,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_25,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_22,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Speech_0,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Speech_1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_21,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Speech_2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Speech_3,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_SpeechOther,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Breath_0,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Breath_1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_23,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Breath_2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Breath_3,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_Breath_4,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_24,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_BreathOther,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_26,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_27,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_InitialPulse,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txt_OtherComments_Prelim,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_AtRisk_General_0,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chk_AtRisk_General_1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lbl_28,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.Chk_Speech_4,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.Chk_Breath_5,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit

End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Private WithEvents lbl_01 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_AssessDate As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_02 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_TimeIn As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_Campus As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_03 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_04 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_05 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_06 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_07 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_ReferBy As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Witnesses As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_AdminPresent As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_ReferReason As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_08 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_09 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_AssessLocation As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents chk_Assess_Refused As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Assess_UnCoop As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Arrived_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Arrived_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Arrived_2 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents chk_InitQuestion_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_InitQuestion_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_IllnessInjury As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_IllnessInjuryDenies As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents txt_Medications As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_MedicationsDenies As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_MedicationsTime As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_TimeAteLast As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_AteWhat As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_TimeSleptLast As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_SleptHours As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_19 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_MentalEmotional_00 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_02 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_01 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_04 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_03 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_10 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_12 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_11 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_14 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_13 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_20 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_22 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_21 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_24 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_23 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_30 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_32 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_31 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_MentalEmotional_33 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_20 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_MentalEmotional_Other As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_25 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_22 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Speech_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Speech_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_21 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Speech_2 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Speech_3 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents txt_SpeechOther As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents chk_Breath_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Breath_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_23 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Breath_2 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Breath_3 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Breath_4 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_24 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_BreathOther As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_26 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_27 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_InitialPulse As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_OtherComments_Prelim As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents chk_AtRisk_General_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_AtRisk_General_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_28 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Chk_Speech_4 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents Chk_Breath_5 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
End Class
