Option Strict On
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel
Imports System.Drawing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptImpAss_Eyes
    Inherits NABaseSubRpt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by ActiveReports Designer
    'It can be modified using ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImpAss_Eyes))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.chk_Eye_Contacts_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_Contacts_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_01 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_02 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_Nystagmus_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_Nystagmus_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_Conjunctiva_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_Tracking_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_Tracking_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_03 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_04 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_Conjunctiva_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_GeneralObs_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_PupilSize_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_PupilSize_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_05 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_06 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_GeneralObs_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_GeneralObs_2 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.txt_Eye_GeneralObs = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_07 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_08 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_SmoothPursuit_P_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_SmoothPursuit_P_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_SmoothPursuit_NP_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_SmoothPursuit_NP_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_DistinctNyst_P_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_DistinctNyst_P_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_DistinctNyst_NP_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_DistinctNyst_NP_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_21 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_OnsetNyst_P_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_OnsetNyst_P_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_OnsetNyst_NP_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_OnsetNyst_NP_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_19 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_20 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_VerticalNyst_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_23 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_22 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_VerticalNyst_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_LackConvergence_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_25 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_24 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_LackConvergence_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_26 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_09 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_27 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_28 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Eye_RoomLight_L = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_29 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_30 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Eye_RoomLight_R = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_31 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_32 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_37 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_33 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Eye_Darkness_L = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_34 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_35 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Eye_Darkness_R = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_36 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_38 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_43 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_39 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Eye_DirectLight_L = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_40 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_41 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Eye_DirectLight_R = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_42 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_React2Light_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_44 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_45 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.chk_Eye_ReboundDilation_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_React2Light_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_ReboundDilation_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_Eye_React2Light_2 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_AtRisk_Eye_0 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.chk_AtRisk_Eye_1 = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.lbl_46 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line3 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_vSpace = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.chk_Eye_Contacts_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_Contacts_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_Nystagmus_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_Nystagmus_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_Conjunctiva_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_Tracking_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_Tracking_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_Conjunctiva_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_GeneralObs_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_PupilSize_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_PupilSize_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_GeneralObs_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_GeneralObs_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Eye_GeneralObs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_SmoothPursuit_P_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_SmoothPursuit_P_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_SmoothPursuit_NP_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_SmoothPursuit_NP_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_DistinctNyst_P_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_DistinctNyst_P_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_DistinctNyst_NP_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_DistinctNyst_NP_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_OnsetNyst_P_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_OnsetNyst_P_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_OnsetNyst_NP_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_OnsetNyst_NP_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_VerticalNyst_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_VerticalNyst_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_LackConvergence_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_LackConvergence_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Eye_RoomLight_L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Eye_RoomLight_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Eye_Darkness_L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Eye_Darkness_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Eye_DirectLight_L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Eye_DirectLight_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_React2Light_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_ReboundDilation_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_React2Light_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_ReboundDilation_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_Eye_React2Light_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AtRisk_Eye_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AtRisk_Eye_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_vSpace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.chk_Eye_Contacts_0, Me.chk_Eye_Contacts_1, Me.lbl_01, Me.lbl_02, Me.chk_Eye_Nystagmus_0, Me.chk_Eye_Nystagmus_1, Me.chk_Eye_Conjunctiva_1, Me.chk_Eye_Tracking_0, Me.chk_Eye_Tracking_1, Me.lbl_03, Me.lbl_04, Me.chk_Eye_Conjunctiva_0, Me.chk_Eye_GeneralObs_1, Me.chk_Eye_PupilSize_0, Me.chk_Eye_PupilSize_1, Me.lbl_05, Me.lbl_06, Me.chk_Eye_GeneralObs_0, Me.chk_Eye_GeneralObs_2, Me.txt_Eye_GeneralObs, Me.lbl_07, Me.lbl_08, Me.lbl_10, Me.lbl_11, Me.chk_Eye_SmoothPursuit_P_0, Me.chk_Eye_SmoothPursuit_P_1, Me.chk_Eye_SmoothPursuit_NP_1, Me.chk_Eye_SmoothPursuit_NP_0, Me.lbl_12, Me.lbl_13, Me.lbl_17, Me.lbl_14, Me.chk_Eye_DistinctNyst_P_0, Me.chk_Eye_DistinctNyst_P_1, Me.chk_Eye_DistinctNyst_NP_1, Me.chk_Eye_DistinctNyst_NP_0, Me.lbl_15, Me.lbl_16, Me.lbl_21, Me.lbl_18, Me.chk_Eye_OnsetNyst_P_0, Me.chk_Eye_OnsetNyst_P_1, Me.chk_Eye_OnsetNyst_NP_1, Me.chk_Eye_OnsetNyst_NP_0, Me.lbl_19, Me.lbl_20, Me.chk_Eye_VerticalNyst_0, Me.lbl_23, Me.lbl_22, Me.chk_Eye_VerticalNyst_1, Me.chk_Eye_LackConvergence_0, Me.lbl_25, Me.lbl_24, Me.chk_Eye_LackConvergence_1, Me.lbl_26, Me.lbl_09, Me.lbl_27, Me.lbl_28, Me.txt_Eye_RoomLight_L, Me.lbl_29, Me.lbl_30, Me.txt_Eye_RoomLight_R, Me.lbl_31, Me.lbl_32, Me.lbl_37, Me.lbl_33, Me.txt_Eye_Darkness_L, Me.lbl_34, Me.lbl_35, Me.txt_Eye_Darkness_R, Me.lbl_36, Me.lbl_38, Me.lbl_43, Me.lbl_39, Me.txt_Eye_DirectLight_L, Me.lbl_40, Me.lbl_41, Me.txt_Eye_DirectLight_R, Me.lbl_42, Me.chk_Eye_React2Light_0, Me.lbl_44, Me.lbl_45, Me.chk_Eye_ReboundDilation_1, Me.chk_Eye_React2Light_1, Me.chk_Eye_ReboundDilation_0, Me.chk_Eye_React2Light_2, Me.chk_AtRisk_Eye_0, Me.chk_AtRisk_Eye_1, Me.lbl_46, Me.Line1, Me.Line2, Me.Line3, Me.lbl_vSpace})
        Me.Detail.Height = 5.77033!
        Me.Detail.Name = "Detail"
        '
        'chk_Eye_Contacts_0
        '
        Me.chk_Eye_Contacts_0.Height = 0.2!
        Me.chk_Eye_Contacts_0.Left = 2.0!
        Me.chk_Eye_Contacts_0.Name = "chk_Eye_Contacts_0"
        Me.chk_Eye_Contacts_0.Style = ""
        Me.chk_Eye_Contacts_0.Text = "No"
        Me.chk_Eye_Contacts_0.Top = 0.125!
        Me.chk_Eye_Contacts_0.Width = 0.4279997!
        '
        'chk_Eye_Contacts_1
        '
        Me.chk_Eye_Contacts_1.Height = 0.2!
        Me.chk_Eye_Contacts_1.Left = 1.375!
        Me.chk_Eye_Contacts_1.Name = "chk_Eye_Contacts_1"
        Me.chk_Eye_Contacts_1.Style = ""
        Me.chk_Eye_Contacts_1.Text = "Yes"
        Me.chk_Eye_Contacts_1.Top = 0.125!
        Me.chk_Eye_Contacts_1.Width = 0.6250001!
        '
        'lbl_01
        '
        Me.lbl_01.Height = 0.1875!
        Me.lbl_01.HyperLink = Nothing
        Me.lbl_01.Left = 0.0!
        Me.lbl_01.MultiLine = False
        Me.lbl_01.Name = "lbl_01"
        Me.lbl_01.Style = "text-align: left; vertical-align: middle"
        Me.lbl_01.Text = "Contacts/Glasses:"
        Me.lbl_01.Top = 0.125!
        Me.lbl_01.Width = 1.187!
        '
        'lbl_02
        '
        Me.lbl_02.Height = 0.1875!
        Me.lbl_02.HyperLink = Nothing
        Me.lbl_02.Left = 3.187!
        Me.lbl_02.MultiLine = False
        Me.lbl_02.Name = "lbl_02"
        Me.lbl_02.Style = "text-align: left; vertical-align: middle"
        Me.lbl_02.Text = "Resting nystagmus:"
        Me.lbl_02.Top = 0.125!
        Me.lbl_02.Width = 1.307!
        '
        'chk_Eye_Nystagmus_0
        '
        Me.chk_Eye_Nystagmus_0.Height = 0.2!
        Me.chk_Eye_Nystagmus_0.Left = 5.562!
        Me.chk_Eye_Nystagmus_0.Name = "chk_Eye_Nystagmus_0"
        Me.chk_Eye_Nystagmus_0.Style = ""
        Me.chk_Eye_Nystagmus_0.Text = "No"
        Me.chk_Eye_Nystagmus_0.Top = 0.125!
        Me.chk_Eye_Nystagmus_0.Width = 0.8029995!
        '
        'chk_Eye_Nystagmus_1
        '
        Me.chk_Eye_Nystagmus_1.Height = 0.2!
        Me.chk_Eye_Nystagmus_1.Left = 4.812!
        Me.chk_Eye_Nystagmus_1.Name = "chk_Eye_Nystagmus_1"
        Me.chk_Eye_Nystagmus_1.Style = ""
        Me.chk_Eye_Nystagmus_1.Text = "Yes"
        Me.chk_Eye_Nystagmus_1.Top = 0.125!
        Me.chk_Eye_Nystagmus_1.Width = 0.625!
        '
        'chk_Eye_Conjunctiva_1
        '
        Me.chk_Eye_Conjunctiva_1.Height = 0.2!
        Me.chk_Eye_Conjunctiva_1.Left = 5.562!
        Me.chk_Eye_Conjunctiva_1.Name = "chk_Eye_Conjunctiva_1"
        Me.chk_Eye_Conjunctiva_1.Style = ""
        Me.chk_Eye_Conjunctiva_1.Text = "Redness"
        Me.chk_Eye_Conjunctiva_1.Top = 0.312!
        Me.chk_Eye_Conjunctiva_1.Width = 0.8029993!
        '
        'chk_Eye_Tracking_0
        '
        Me.chk_Eye_Tracking_0.Height = 0.2!
        Me.chk_Eye_Tracking_0.Left = 2.0!
        Me.chk_Eye_Tracking_0.Name = "chk_Eye_Tracking_0"
        Me.chk_Eye_Tracking_0.Style = ""
        Me.chk_Eye_Tracking_0.Text = "No"
        Me.chk_Eye_Tracking_0.Top = 0.312!
        Me.chk_Eye_Tracking_0.Width = 0.4279997!
        '
        'chk_Eye_Tracking_1
        '
        Me.chk_Eye_Tracking_1.Height = 0.2!
        Me.chk_Eye_Tracking_1.Left = 1.375!
        Me.chk_Eye_Tracking_1.Name = "chk_Eye_Tracking_1"
        Me.chk_Eye_Tracking_1.Style = ""
        Me.chk_Eye_Tracking_1.Text = "Yes"
        Me.chk_Eye_Tracking_1.Top = 0.312!
        Me.chk_Eye_Tracking_1.Width = 0.6250001!
        '
        'lbl_03
        '
        Me.lbl_03.Height = 0.1875!
        Me.lbl_03.HyperLink = Nothing
        Me.lbl_03.Left = 0.0!
        Me.lbl_03.MultiLine = False
        Me.lbl_03.Name = "lbl_03"
        Me.lbl_03.Style = "text-align: left; vertical-align: middle"
        Me.lbl_03.Text = "Equal tracking:"
        Me.lbl_03.Top = 0.312!
        Me.lbl_03.Width = 1.187!
        '
        'lbl_04
        '
        Me.lbl_04.Height = 0.1875!
        Me.lbl_04.HyperLink = Nothing
        Me.lbl_04.Left = 3.187!
        Me.lbl_04.MultiLine = False
        Me.lbl_04.Name = "lbl_04"
        Me.lbl_04.Style = "text-align: left; vertical-align: middle"
        Me.lbl_04.Text = "Conjunctiva:"
        Me.lbl_04.Top = 0.312!
        Me.lbl_04.Width = 1.307!
        '
        'chk_Eye_Conjunctiva_0
        '
        Me.chk_Eye_Conjunctiva_0.Height = 0.2!
        Me.chk_Eye_Conjunctiva_0.Left = 4.812!
        Me.chk_Eye_Conjunctiva_0.Name = "chk_Eye_Conjunctiva_0"
        Me.chk_Eye_Conjunctiva_0.Style = ""
        Me.chk_Eye_Conjunctiva_0.Text = "Normal"
        Me.chk_Eye_Conjunctiva_0.Top = 0.312!
        Me.chk_Eye_Conjunctiva_0.Width = 0.75!
        '
        'chk_Eye_GeneralObs_1
        '
        Me.chk_Eye_GeneralObs_1.Height = 0.2!
        Me.chk_Eye_GeneralObs_1.Left = 5.562!
        Me.chk_Eye_GeneralObs_1.Name = "chk_Eye_GeneralObs_1"
        Me.chk_Eye_GeneralObs_1.Style = ""
        Me.chk_Eye_GeneralObs_1.Text = "Bloodshot"
        Me.chk_Eye_GeneralObs_1.Top = 0.5!
        Me.chk_Eye_GeneralObs_1.Width = 0.938!
        '
        'chk_Eye_PupilSize_0
        '
        Me.chk_Eye_PupilSize_0.Height = 0.2!
        Me.chk_Eye_PupilSize_0.Left = 2.0!
        Me.chk_Eye_PupilSize_0.Name = "chk_Eye_PupilSize_0"
        Me.chk_Eye_PupilSize_0.Style = ""
        Me.chk_Eye_PupilSize_0.Text = "No"
        Me.chk_Eye_PupilSize_0.Top = 0.5!
        Me.chk_Eye_PupilSize_0.Width = 0.4279997!
        '
        'chk_Eye_PupilSize_1
        '
        Me.chk_Eye_PupilSize_1.Height = 0.2!
        Me.chk_Eye_PupilSize_1.Left = 1.375!
        Me.chk_Eye_PupilSize_1.Name = "chk_Eye_PupilSize_1"
        Me.chk_Eye_PupilSize_1.Style = ""
        Me.chk_Eye_PupilSize_1.Text = "Yes"
        Me.chk_Eye_PupilSize_1.Top = 0.5!
        Me.chk_Eye_PupilSize_1.Width = 0.6250001!
        '
        'lbl_05
        '
        Me.lbl_05.Height = 0.1875!
        Me.lbl_05.HyperLink = Nothing
        Me.lbl_05.Left = 1.192093E-07!
        Me.lbl_05.MultiLine = False
        Me.lbl_05.Name = "lbl_05"
        Me.lbl_05.Style = "text-align: left; vertical-align: middle"
        Me.lbl_05.Text = "Equal pupil size:"
        Me.lbl_05.Top = 0.5!
        Me.lbl_05.Width = 1.187!
        '
        'lbl_06
        '
        Me.lbl_06.Height = 0.1875!
        Me.lbl_06.HyperLink = Nothing
        Me.lbl_06.Left = 3.187!
        Me.lbl_06.MultiLine = False
        Me.lbl_06.Name = "lbl_06"
        Me.lbl_06.Style = "text-align: left; vertical-align: middle"
        Me.lbl_06.Text = "General observations:"
        Me.lbl_06.Top = 0.5!
        Me.lbl_06.Width = 1.438!
        '
        'chk_Eye_GeneralObs_0
        '
        Me.chk_Eye_GeneralObs_0.Height = 0.2!
        Me.chk_Eye_GeneralObs_0.Left = 4.812!
        Me.chk_Eye_GeneralObs_0.Name = "chk_Eye_GeneralObs_0"
        Me.chk_Eye_GeneralObs_0.Style = ""
        Me.chk_Eye_GeneralObs_0.Text = "Normal"
        Me.chk_Eye_GeneralObs_0.Top = 0.5!
        Me.chk_Eye_GeneralObs_0.Width = 0.75!
        '
        'chk_Eye_GeneralObs_2
        '
        Me.chk_Eye_GeneralObs_2.Height = 0.2!
        Me.chk_Eye_GeneralObs_2.Left = 6.5!
        Me.chk_Eye_GeneralObs_2.Name = "chk_Eye_GeneralObs_2"
        Me.chk_Eye_GeneralObs_2.Style = ""
        Me.chk_Eye_GeneralObs_2.Text = "Watery"
        Me.chk_Eye_GeneralObs_2.Top = 0.5!
        Me.chk_Eye_GeneralObs_2.Width = 0.7810004!
        '
        'txt_Eye_GeneralObs
        '
        Me.txt_Eye_GeneralObs.CanShrink = True
        Me.txt_Eye_GeneralObs.Height = 0.1875!
        Me.txt_Eye_GeneralObs.Left = 3.655!
        Me.txt_Eye_GeneralObs.Name = "txt_Eye_GeneralObs"
        Me.txt_Eye_GeneralObs.Style = "ddo-char-set: 0"
        Me.txt_Eye_GeneralObs.Text = Nothing
        Me.txt_Eye_GeneralObs.Top = 0.6869999!
        Me.txt_Eye_GeneralObs.Width = 3.657!
        '
        'lbl_07
        '
        Me.lbl_07.Height = 0.1875!
        Me.lbl_07.HyperLink = Nothing
        Me.lbl_07.Left = 3.187!
        Me.lbl_07.MultiLine = False
        Me.lbl_07.Name = "lbl_07"
        Me.lbl_07.Style = "text-align: left; vertical-align: middle"
        Me.lbl_07.Text = "Other:"
        Me.lbl_07.Top = 0.6999999!
        Me.lbl_07.Width = 0.4675004!
        '
        'lbl_08
        '
        Me.lbl_08.Height = 0.1875!
        Me.lbl_08.HyperLink = Nothing
        Me.lbl_08.Left = 0.06200001!
        Me.lbl_08.MultiLine = False
        Me.lbl_08.Name = "lbl_08"
        Me.lbl_08.Style = "font-weight: bold; text-align: center; vertical-align: middle"
        Me.lbl_08.Text = "Nystagmus and Convergence"
        Me.lbl_08.Top = 1.0!
        Me.lbl_08.Width = 7.249!
        '
        'lbl_10
        '
        Me.lbl_10.Height = 0.3750001!
        Me.lbl_10.HyperLink = Nothing
        Me.lbl_10.Left = 4.25!
        Me.lbl_10.Name = "lbl_10"
        Me.lbl_10.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_10.Text = "Move the stimulus from center to side in approx. 2 seconds, then back from side t" &
    "o center in approx. 2 seconds. Repeat."
        Me.lbl_10.Top = 1.188!
        Me.lbl_10.Width = 3.090501!
        '
        'lbl_11
        '
        Me.lbl_11.Height = 0.3750001!
        Me.lbl_11.HyperLink = Nothing
        Me.lbl_11.Left = 0.0!
        Me.lbl_11.Name = "lbl_11"
        Me.lbl_11.Style = "text-align: left; vertical-align: middle"
        Me.lbl_11.Text = "Lack of smooth pursuit:"
        Me.lbl_11.Top = 1.188!
        Me.lbl_11.Width = 1.75!
        '
        'chk_Eye_SmoothPursuit_P_0
        '
        Me.chk_Eye_SmoothPursuit_P_0.Height = 0.2!
        Me.chk_Eye_SmoothPursuit_P_0.Left = 1.749!
        Me.chk_Eye_SmoothPursuit_P_0.Name = "chk_Eye_SmoothPursuit_P_0"
        Me.chk_Eye_SmoothPursuit_P_0.Style = ""
        Me.chk_Eye_SmoothPursuit_P_0.Text = "L"
        Me.chk_Eye_SmoothPursuit_P_0.Top = 1.188!
        Me.chk_Eye_SmoothPursuit_P_0.Width = 0.4379998!
        '
        'chk_Eye_SmoothPursuit_P_1
        '
        Me.chk_Eye_SmoothPursuit_P_1.Height = 0.2!
        Me.chk_Eye_SmoothPursuit_P_1.Left = 2.187!
        Me.chk_Eye_SmoothPursuit_P_1.Name = "chk_Eye_SmoothPursuit_P_1"
        Me.chk_Eye_SmoothPursuit_P_1.Style = ""
        Me.chk_Eye_SmoothPursuit_P_1.Text = "R"
        Me.chk_Eye_SmoothPursuit_P_1.Top = 1.188!
        Me.chk_Eye_SmoothPursuit_P_1.Width = 0.4279997!
        '
        'chk_Eye_SmoothPursuit_NP_1
        '
        Me.chk_Eye_SmoothPursuit_NP_1.Height = 0.2!
        Me.chk_Eye_SmoothPursuit_NP_1.Left = 2.187!
        Me.chk_Eye_SmoothPursuit_NP_1.Name = "chk_Eye_SmoothPursuit_NP_1"
        Me.chk_Eye_SmoothPursuit_NP_1.Style = ""
        Me.chk_Eye_SmoothPursuit_NP_1.Text = "R"
        Me.chk_Eye_SmoothPursuit_NP_1.Top = 1.375!
        Me.chk_Eye_SmoothPursuit_NP_1.Width = 0.4279997!
        '
        'chk_Eye_SmoothPursuit_NP_0
        '
        Me.chk_Eye_SmoothPursuit_NP_0.Height = 0.2!
        Me.chk_Eye_SmoothPursuit_NP_0.Left = 1.75!
        Me.chk_Eye_SmoothPursuit_NP_0.Name = "chk_Eye_SmoothPursuit_NP_0"
        Me.chk_Eye_SmoothPursuit_NP_0.Style = ""
        Me.chk_Eye_SmoothPursuit_NP_0.Text = "L"
        Me.chk_Eye_SmoothPursuit_NP_0.Top = 1.388!
        Me.chk_Eye_SmoothPursuit_NP_0.Width = 0.4379998!
        '
        'lbl_12
        '
        Me.lbl_12.Height = 0.1875!
        Me.lbl_12.HyperLink = Nothing
        Me.lbl_12.Left = 2.928!
        Me.lbl_12.MultiLine = False
        Me.lbl_12.Name = "lbl_12"
        Me.lbl_12.Style = "text-align: left; vertical-align: middle"
        Me.lbl_12.Text = "Present"
        Me.lbl_12.Top = 1.188!
        Me.lbl_12.Width = 1.187!
        '
        'lbl_13
        '
        Me.lbl_13.Height = 0.1875!
        Me.lbl_13.HyperLink = Nothing
        Me.lbl_13.Left = 2.937!
        Me.lbl_13.MultiLine = False
        Me.lbl_13.Name = "lbl_13"
        Me.lbl_13.Style = "text-align: left; vertical-align: middle"
        Me.lbl_13.Text = "Not present"
        Me.lbl_13.Top = 1.375!
        Me.lbl_13.Width = 1.187!
        '
        'lbl_17
        '
        Me.lbl_17.Height = 0.3750001!
        Me.lbl_17.HyperLink = Nothing
        Me.lbl_17.Left = 4.259!
        Me.lbl_17.Name = "lbl_17"
        Me.lbl_17.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_17.Text = "Move the stimulus from center to side quickly until no more of the white of the e" &
    "ye is showing in the corner and hold for at least 4 seconds. Repeat."
        Me.lbl_17.Top = 1.575!
        Me.lbl_17.Width = 3.090501!
        '
        'lbl_14
        '
        Me.lbl_14.Height = 0.3750001!
        Me.lbl_14.HyperLink = Nothing
        Me.lbl_14.Left = 0.009000063!
        Me.lbl_14.Name = "lbl_14"
        Me.lbl_14.Style = "text-align: left; vertical-align: middle"
        Me.lbl_14.Text = "Distinctive nystagmus at maximum deviation:"
        Me.lbl_14.Top = 1.575!
        Me.lbl_14.Width = 1.75!
        '
        'chk_Eye_DistinctNyst_P_0
        '
        Me.chk_Eye_DistinctNyst_P_0.Height = 0.2!
        Me.chk_Eye_DistinctNyst_P_0.Left = 1.758!
        Me.chk_Eye_DistinctNyst_P_0.Name = "chk_Eye_DistinctNyst_P_0"
        Me.chk_Eye_DistinctNyst_P_0.Style = ""
        Me.chk_Eye_DistinctNyst_P_0.Text = "L"
        Me.chk_Eye_DistinctNyst_P_0.Top = 1.575!
        Me.chk_Eye_DistinctNyst_P_0.Width = 0.4379998!
        '
        'chk_Eye_DistinctNyst_P_1
        '
        Me.chk_Eye_DistinctNyst_P_1.Height = 0.2!
        Me.chk_Eye_DistinctNyst_P_1.Left = 2.196!
        Me.chk_Eye_DistinctNyst_P_1.Name = "chk_Eye_DistinctNyst_P_1"
        Me.chk_Eye_DistinctNyst_P_1.Style = ""
        Me.chk_Eye_DistinctNyst_P_1.Text = "R"
        Me.chk_Eye_DistinctNyst_P_1.Top = 1.575!
        Me.chk_Eye_DistinctNyst_P_1.Width = 0.4279997!
        '
        'chk_Eye_DistinctNyst_NP_1
        '
        Me.chk_Eye_DistinctNyst_NP_1.Height = 0.2!
        Me.chk_Eye_DistinctNyst_NP_1.Left = 2.196!
        Me.chk_Eye_DistinctNyst_NP_1.Name = "chk_Eye_DistinctNyst_NP_1"
        Me.chk_Eye_DistinctNyst_NP_1.Style = ""
        Me.chk_Eye_DistinctNyst_NP_1.Text = "R"
        Me.chk_Eye_DistinctNyst_NP_1.Top = 1.762!
        Me.chk_Eye_DistinctNyst_NP_1.Width = 0.4279997!
        '
        'chk_Eye_DistinctNyst_NP_0
        '
        Me.chk_Eye_DistinctNyst_NP_0.Height = 0.2!
        Me.chk_Eye_DistinctNyst_NP_0.Left = 1.759!
        Me.chk_Eye_DistinctNyst_NP_0.Name = "chk_Eye_DistinctNyst_NP_0"
        Me.chk_Eye_DistinctNyst_NP_0.Style = ""
        Me.chk_Eye_DistinctNyst_NP_0.Text = "L"
        Me.chk_Eye_DistinctNyst_NP_0.Top = 1.775!
        Me.chk_Eye_DistinctNyst_NP_0.Width = 0.4379998!
        '
        'lbl_15
        '
        Me.lbl_15.Height = 0.1875!
        Me.lbl_15.HyperLink = Nothing
        Me.lbl_15.Left = 2.937!
        Me.lbl_15.MultiLine = False
        Me.lbl_15.Name = "lbl_15"
        Me.lbl_15.Style = "text-align: left; vertical-align: middle"
        Me.lbl_15.Text = "Present"
        Me.lbl_15.Top = 1.575!
        Me.lbl_15.Width = 1.187!
        '
        'lbl_16
        '
        Me.lbl_16.Height = 0.1875!
        Me.lbl_16.HyperLink = Nothing
        Me.lbl_16.Left = 2.946!
        Me.lbl_16.MultiLine = False
        Me.lbl_16.Name = "lbl_16"
        Me.lbl_16.Style = "text-align: left; vertical-align: middle"
        Me.lbl_16.Text = "Not present"
        Me.lbl_16.Top = 1.762!
        Me.lbl_16.Width = 1.187!
        '
        'lbl_21
        '
        Me.lbl_21.Height = 0.3750001!
        Me.lbl_21.HyperLink = Nothing
        Me.lbl_21.Left = 4.25!
        Me.lbl_21.Name = "lbl_21"
        Me.lbl_21.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_21.Text = "Move the stimulus from center to side very slowly (at least 4 seconds) and watch " &
    "for the first twitch/jerk, hold and see if it continues. Repeat."
        Me.lbl_21.Top = 1.95!
        Me.lbl_21.Width = 3.090501!
        '
        'lbl_18
        '
        Me.lbl_18.Height = 0.3750001!
        Me.lbl_18.HyperLink = Nothing
        Me.lbl_18.Left = 0.0!
        Me.lbl_18.Name = "lbl_18"
        Me.lbl_18.Style = "text-align: left; vertical-align: middle"
        Me.lbl_18.Text = "Onset of nystagmus prior to 45 degrees:"
        Me.lbl_18.Top = 1.95!
        Me.lbl_18.Width = 1.75!
        '
        'chk_Eye_OnsetNyst_P_0
        '
        Me.chk_Eye_OnsetNyst_P_0.Height = 0.2!
        Me.chk_Eye_OnsetNyst_P_0.Left = 1.749!
        Me.chk_Eye_OnsetNyst_P_0.Name = "chk_Eye_OnsetNyst_P_0"
        Me.chk_Eye_OnsetNyst_P_0.Style = ""
        Me.chk_Eye_OnsetNyst_P_0.Text = "L"
        Me.chk_Eye_OnsetNyst_P_0.Top = 1.95!
        Me.chk_Eye_OnsetNyst_P_0.Width = 0.4379998!
        '
        'chk_Eye_OnsetNyst_P_1
        '
        Me.chk_Eye_OnsetNyst_P_1.Height = 0.2!
        Me.chk_Eye_OnsetNyst_P_1.Left = 2.187!
        Me.chk_Eye_OnsetNyst_P_1.Name = "chk_Eye_OnsetNyst_P_1"
        Me.chk_Eye_OnsetNyst_P_1.Style = ""
        Me.chk_Eye_OnsetNyst_P_1.Text = "R"
        Me.chk_Eye_OnsetNyst_P_1.Top = 1.95!
        Me.chk_Eye_OnsetNyst_P_1.Width = 0.4279997!
        '
        'chk_Eye_OnsetNyst_NP_1
        '
        Me.chk_Eye_OnsetNyst_NP_1.Height = 0.2!
        Me.chk_Eye_OnsetNyst_NP_1.Left = 2.187!
        Me.chk_Eye_OnsetNyst_NP_1.Name = "chk_Eye_OnsetNyst_NP_1"
        Me.chk_Eye_OnsetNyst_NP_1.Style = ""
        Me.chk_Eye_OnsetNyst_NP_1.Text = "R"
        Me.chk_Eye_OnsetNyst_NP_1.Top = 2.137!
        Me.chk_Eye_OnsetNyst_NP_1.Width = 0.4279997!
        '
        'chk_Eye_OnsetNyst_NP_0
        '
        Me.chk_Eye_OnsetNyst_NP_0.Height = 0.2!
        Me.chk_Eye_OnsetNyst_NP_0.Left = 1.75!
        Me.chk_Eye_OnsetNyst_NP_0.Name = "chk_Eye_OnsetNyst_NP_0"
        Me.chk_Eye_OnsetNyst_NP_0.Style = ""
        Me.chk_Eye_OnsetNyst_NP_0.Text = "L"
        Me.chk_Eye_OnsetNyst_NP_0.Top = 2.15!
        Me.chk_Eye_OnsetNyst_NP_0.Width = 0.4379998!
        '
        'lbl_19
        '
        Me.lbl_19.Height = 0.1875!
        Me.lbl_19.HyperLink = Nothing
        Me.lbl_19.Left = 2.928!
        Me.lbl_19.MultiLine = False
        Me.lbl_19.Name = "lbl_19"
        Me.lbl_19.Style = "text-align: left; vertical-align: middle"
        Me.lbl_19.Text = "Present"
        Me.lbl_19.Top = 1.95!
        Me.lbl_19.Width = 1.187!
        '
        'lbl_20
        '
        Me.lbl_20.Height = 0.1875!
        Me.lbl_20.HyperLink = Nothing
        Me.lbl_20.Left = 2.937!
        Me.lbl_20.MultiLine = False
        Me.lbl_20.Name = "lbl_20"
        Me.lbl_20.Style = "text-align: left; vertical-align: middle"
        Me.lbl_20.Text = "Not present"
        Me.lbl_20.Top = 2.137!
        Me.lbl_20.Width = 1.187!
        '
        'chk_Eye_VerticalNyst_0
        '
        Me.chk_Eye_VerticalNyst_0.Height = 0.2!
        Me.chk_Eye_VerticalNyst_0.Left = 2.937!
        Me.chk_Eye_VerticalNyst_0.Name = "chk_Eye_VerticalNyst_0"
        Me.chk_Eye_VerticalNyst_0.Style = ""
        Me.chk_Eye_VerticalNyst_0.Text = "Not present"
        Me.chk_Eye_VerticalNyst_0.Top = 2.438!
        Me.chk_Eye_VerticalNyst_0.Width = 1.196!
        '
        'lbl_23
        '
        Me.lbl_23.Height = 0.3750001!
        Me.lbl_23.HyperLink = Nothing
        Me.lbl_23.Left = 4.25!
        Me.lbl_23.Name = "lbl_23"
        Me.lbl_23.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_23.Text = "Move the stimulus upward and hold for at least 4 seconds. Repeat."
        Me.lbl_23.Top = 2.35!
        Me.lbl_23.Width = 3.090501!
        '
        'lbl_22
        '
        Me.lbl_22.Height = 0.3750001!
        Me.lbl_22.HyperLink = Nothing
        Me.lbl_22.Left = 0.0!
        Me.lbl_22.Name = "lbl_22"
        Me.lbl_22.Style = "text-align: left; vertical-align: middle"
        Me.lbl_22.Text = "Vertical nystagmus:"
        Me.lbl_22.Top = 2.35!
        Me.lbl_22.Width = 1.75!
        '
        'chk_Eye_VerticalNyst_1
        '
        Me.chk_Eye_VerticalNyst_1.Height = 0.2!
        Me.chk_Eye_VerticalNyst_1.Left = 1.759!
        Me.chk_Eye_VerticalNyst_1.Name = "chk_Eye_VerticalNyst_1"
        Me.chk_Eye_VerticalNyst_1.Style = ""
        Me.chk_Eye_VerticalNyst_1.Text = "Present"
        Me.chk_Eye_VerticalNyst_1.Top = 2.438!
        Me.chk_Eye_VerticalNyst_1.Width = 0.8649999!
        '
        'chk_Eye_LackConvergence_0
        '
        Me.chk_Eye_LackConvergence_0.Height = 0.2!
        Me.chk_Eye_LackConvergence_0.Left = 2.946!
        Me.chk_Eye_LackConvergence_0.Name = "chk_Eye_LackConvergence_0"
        Me.chk_Eye_LackConvergence_0.Style = ""
        Me.chk_Eye_LackConvergence_0.Text = "Not present"
        Me.chk_Eye_LackConvergence_0.Top = 2.813!
        Me.chk_Eye_LackConvergence_0.Width = 1.196!
        '
        'lbl_25
        '
        Me.lbl_25.Height = 0.3750001!
        Me.lbl_25.HyperLink = Nothing
        Me.lbl_25.Left = 4.259!
        Me.lbl_25.Name = "lbl_25"
        Me.lbl_25.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_25.Text = "Make 2 circles in front of the face and bring the stimulus in almost to the bridg" &
    "e of the nose. Check if the eyes were able to converge (cross)."
        Me.lbl_25.Top = 2.725!
        Me.lbl_25.Width = 3.090501!
        '
        'lbl_24
        '
        Me.lbl_24.Height = 0.3750001!
        Me.lbl_24.HyperLink = Nothing
        Me.lbl_24.Left = 0.009000182!
        Me.lbl_24.Name = "lbl_24"
        Me.lbl_24.Style = "text-align: left; vertical-align: middle"
        Me.lbl_24.Text = "Lack of convergence:"
        Me.lbl_24.Top = 2.725!
        Me.lbl_24.Width = 1.75!
        '
        'chk_Eye_LackConvergence_1
        '
        Me.chk_Eye_LackConvergence_1.Height = 0.2!
        Me.chk_Eye_LackConvergence_1.Left = 1.768!
        Me.chk_Eye_LackConvergence_1.Name = "chk_Eye_LackConvergence_1"
        Me.chk_Eye_LackConvergence_1.Style = ""
        Me.chk_Eye_LackConvergence_1.Text = "Present"
        Me.chk_Eye_LackConvergence_1.Top = 2.813!
        Me.chk_Eye_LackConvergence_1.Width = 0.865!
        '
        'lbl_26
        '
        Me.lbl_26.Height = 0.2494998!
        Me.lbl_26.HyperLink = Nothing
        Me.lbl_26.Left = 0.062!
        Me.lbl_26.MultiLine = False
        Me.lbl_26.Name = "lbl_26"
        Me.lbl_26.Style = "font-weight: bold; text-align: center; text-justify: auto; vertical-align: bottom"
        Me.lbl_26.Text = "Pupil Size and Reaction"
        Me.lbl_26.Top = 3.625!
        Me.lbl_26.Width = 7.249!
        '
        'lbl_09
        '
        Me.lbl_09.Height = 0.3750001!
        Me.lbl_09.HyperLink = Nothing
        Me.lbl_09.Left = 0.018!
        Me.lbl_09.Name = "lbl_09"
        Me.lbl_09.Style = "text-align: left; vertical-align: middle"
        Me.lbl_09.Text = "Room light:"
        Me.lbl_09.Top = 3.875!
        Me.lbl_09.Width = 1.75!
        '
        'lbl_27
        '
        Me.lbl_27.Height = 0.3750001!
        Me.lbl_27.HyperLink = Nothing
        Me.lbl_27.Left = 4.25!
        Me.lbl_27.Name = "lbl_27"
        Me.lbl_27.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_27.Text = "Have the person focus on a stimulus and estimate the pupil size in a normally lig" &
    "hted room."
        Me.lbl_27.Top = 3.875!
        Me.lbl_27.Width = 3.090501!
        '
        'lbl_28
        '
        Me.lbl_28.Height = 0.1875!
        Me.lbl_28.HyperLink = Nothing
        Me.lbl_28.Left = 1.768251!
        Me.lbl_28.MultiLine = False
        Me.lbl_28.Name = "lbl_28"
        Me.lbl_28.Style = "text-align: right; vertical-align: middle"
        Me.lbl_28.Text = "L"
        Me.lbl_28.Top = 3.963!
        Me.lbl_28.Width = 0.15675!
        '
        'txt_Eye_RoomLight_L
        '
        Me.txt_Eye_RoomLight_L.Height = 0.1875!
        Me.txt_Eye_RoomLight_L.HyperLink = Nothing
        Me.txt_Eye_RoomLight_L.Left = 1.936!
        Me.txt_Eye_RoomLight_L.MultiLine = False
        Me.txt_Eye_RoomLight_L.Name = "txt_Eye_RoomLight_L"
        Me.txt_Eye_RoomLight_L.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_Eye_RoomLight_L.Text = ""
        Me.txt_Eye_RoomLight_L.Top = 3.963!
        Me.txt_Eye_RoomLight_L.Width = 0.3942508!
        '
        'lbl_29
        '
        Me.lbl_29.Height = 0.1875!
        Me.lbl_29.HyperLink = Nothing
        Me.lbl_29.Left = 2.330251!
        Me.lbl_29.MultiLine = False
        Me.lbl_29.Name = "lbl_29"
        Me.lbl_29.Style = "text-align: left; vertical-align: middle"
        Me.lbl_29.Text = "mm"
        Me.lbl_29.Top = 3.96296!
        Me.lbl_29.Width = 0.3129999!
        '
        'lbl_30
        '
        Me.lbl_30.Height = 0.1875!
        Me.lbl_30.HyperLink = Nothing
        Me.lbl_30.Left = 2.946251!
        Me.lbl_30.MultiLine = False
        Me.lbl_30.Name = "lbl_30"
        Me.lbl_30.Style = "text-align: right; vertical-align: middle"
        Me.lbl_30.Text = "R"
        Me.lbl_30.Top = 3.963!
        Me.lbl_30.Width = 0.1567499!
        '
        'txt_Eye_RoomLight_R
        '
        Me.txt_Eye_RoomLight_R.Height = 0.1875!
        Me.txt_Eye_RoomLight_R.HyperLink = Nothing
        Me.txt_Eye_RoomLight_R.Left = 3.114!
        Me.txt_Eye_RoomLight_R.MultiLine = False
        Me.txt_Eye_RoomLight_R.Name = "txt_Eye_RoomLight_R"
        Me.txt_Eye_RoomLight_R.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_Eye_RoomLight_R.Text = ""
        Me.txt_Eye_RoomLight_R.Top = 3.963!
        Me.txt_Eye_RoomLight_R.Width = 0.3942508!
        '
        'lbl_31
        '
        Me.lbl_31.Height = 0.1875!
        Me.lbl_31.HyperLink = Nothing
        Me.lbl_31.Left = 3.508251!
        Me.lbl_31.MultiLine = False
        Me.lbl_31.Name = "lbl_31"
        Me.lbl_31.Style = "text-align: left; vertical-align: middle"
        Me.lbl_31.Text = "mm"
        Me.lbl_31.Top = 3.96296!
        Me.lbl_31.Width = 0.3129999!
        '
        'lbl_32
        '
        Me.lbl_32.Height = 0.3750001!
        Me.lbl_32.HyperLink = Nothing
        Me.lbl_32.Left = 0.01774931!
        Me.lbl_32.Name = "lbl_32"
        Me.lbl_32.Style = "text-align: left; vertical-align: middle"
        Me.lbl_32.Text = "Near total darkness:"
        Me.lbl_32.Top = 4.25004!
        Me.lbl_32.Width = 1.75!
        '
        'lbl_37
        '
        Me.lbl_37.Height = 0.3750001!
        Me.lbl_37.HyperLink = Nothing
        Me.lbl_37.Left = 4.249749!
        Me.lbl_37.Name = "lbl_37"
        Me.lbl_37.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_37.Text = "Turn off the lights and wait for 90 seconds. Cover the penlight's lighted end wit" &
    "h your finger and estimate pupil size."
        Me.lbl_37.Top = 4.25004!
        Me.lbl_37.Width = 3.090501!
        '
        'lbl_33
        '
        Me.lbl_33.Height = 0.1875!
        Me.lbl_33.HyperLink = Nothing
        Me.lbl_33.Left = 1.768!
        Me.lbl_33.MultiLine = False
        Me.lbl_33.Name = "lbl_33"
        Me.lbl_33.Style = "text-align: right; vertical-align: middle"
        Me.lbl_33.Text = "L"
        Me.lbl_33.Top = 4.33804!
        Me.lbl_33.Width = 0.1567499!
        '
        'txt_Eye_Darkness_L
        '
        Me.txt_Eye_Darkness_L.Height = 0.1875!
        Me.txt_Eye_Darkness_L.HyperLink = Nothing
        Me.txt_Eye_Darkness_L.Left = 1.935749!
        Me.txt_Eye_Darkness_L.MultiLine = False
        Me.txt_Eye_Darkness_L.Name = "txt_Eye_Darkness_L"
        Me.txt_Eye_Darkness_L.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_Eye_Darkness_L.Text = ""
        Me.txt_Eye_Darkness_L.Top = 4.33804!
        Me.txt_Eye_Darkness_L.Width = 0.3942508!
        '
        'lbl_34
        '
        Me.lbl_34.Height = 0.1875!
        Me.lbl_34.HyperLink = Nothing
        Me.lbl_34.Left = 2.33!
        Me.lbl_34.MultiLine = False
        Me.lbl_34.Name = "lbl_34"
        Me.lbl_34.Style = "text-align: left; vertical-align: middle"
        Me.lbl_34.Text = "mm"
        Me.lbl_34.Top = 4.338!
        Me.lbl_34.Width = 0.3129999!
        '
        'lbl_35
        '
        Me.lbl_35.Height = 0.1875!
        Me.lbl_35.HyperLink = Nothing
        Me.lbl_35.Left = 2.946!
        Me.lbl_35.MultiLine = False
        Me.lbl_35.Name = "lbl_35"
        Me.lbl_35.Style = "text-align: right; vertical-align: middle"
        Me.lbl_35.Text = "R"
        Me.lbl_35.Top = 4.33804!
        Me.lbl_35.Width = 0.1567499!
        '
        'txt_Eye_Darkness_R
        '
        Me.txt_Eye_Darkness_R.Height = 0.1875!
        Me.txt_Eye_Darkness_R.HyperLink = Nothing
        Me.txt_Eye_Darkness_R.Left = 3.11375!
        Me.txt_Eye_Darkness_R.MultiLine = False
        Me.txt_Eye_Darkness_R.Name = "txt_Eye_Darkness_R"
        Me.txt_Eye_Darkness_R.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_Eye_Darkness_R.Text = ""
        Me.txt_Eye_Darkness_R.Top = 4.33804!
        Me.txt_Eye_Darkness_R.Width = 0.3942508!
        '
        'lbl_36
        '
        Me.lbl_36.Height = 0.1875!
        Me.lbl_36.HyperLink = Nothing
        Me.lbl_36.Left = 3.508!
        Me.lbl_36.MultiLine = False
        Me.lbl_36.Name = "lbl_36"
        Me.lbl_36.Style = "text-align: left; vertical-align: middle"
        Me.lbl_36.Text = "mm"
        Me.lbl_36.Top = 4.338!
        Me.lbl_36.Width = 0.3129999!
        '
        'lbl_38
        '
        Me.lbl_38.Height = 0.3750001!
        Me.lbl_38.HyperLink = Nothing
        Me.lbl_38.Left = 0.007749335!
        Me.lbl_38.Name = "lbl_38"
        Me.lbl_38.Style = "text-align: left; vertical-align: middle"
        Me.lbl_38.Text = "Direct light:"
        Me.lbl_38.Top = 4.625042!
        Me.lbl_38.Width = 1.751251!
        '
        'lbl_43
        '
        Me.lbl_43.Height = 0.3750001!
        Me.lbl_43.HyperLink = Nothing
        Me.lbl_43.Left = 4.23775!
        Me.lbl_43.Name = "lbl_43"
        Me.lbl_43.Style = "font-size: 8pt; text-align: left; vertical-align: middle; ddo-char-set: 1"
        Me.lbl_43.Text = "With the lights off, shine the light directly into the eye for 15 seconds. The li" &
    "ght should be focused and encompass no more than the eye socket. Estimate pupil " &
    "size."
        Me.lbl_43.Top = 4.625042!
        Me.lbl_43.Width = 3.090501!
        '
        'lbl_39
        '
        Me.lbl_39.Height = 0.1875!
        Me.lbl_39.HyperLink = Nothing
        Me.lbl_39.Left = 1.758!
        Me.lbl_39.MultiLine = False
        Me.lbl_39.Name = "lbl_39"
        Me.lbl_39.Style = "text-align: right; vertical-align: middle"
        Me.lbl_39.Text = "L"
        Me.lbl_39.Top = 4.71304!
        Me.lbl_39.Width = 0.2017495!
        '
        'txt_Eye_DirectLight_L
        '
        Me.txt_Eye_DirectLight_L.Height = 0.1875!
        Me.txt_Eye_DirectLight_L.HyperLink = Nothing
        Me.txt_Eye_DirectLight_L.Left = 1.936!
        Me.txt_Eye_DirectLight_L.MultiLine = False
        Me.txt_Eye_DirectLight_L.Name = "txt_Eye_DirectLight_L"
        Me.txt_Eye_DirectLight_L.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_Eye_DirectLight_L.Text = ""
        Me.txt_Eye_DirectLight_L.Top = 4.713!
        Me.txt_Eye_DirectLight_L.Width = 0.394!
        '
        'lbl_40
        '
        Me.lbl_40.Height = 0.1875!
        Me.lbl_40.HyperLink = Nothing
        Me.lbl_40.Left = 2.33!
        Me.lbl_40.MultiLine = False
        Me.lbl_40.Name = "lbl_40"
        Me.lbl_40.Style = "text-align: left; vertical-align: middle"
        Me.lbl_40.Text = "mm"
        Me.lbl_40.Top = 4.713!
        Me.lbl_40.Width = 0.3579995!
        '
        'lbl_41
        '
        Me.lbl_41.Height = 0.1875!
        Me.lbl_41.HyperLink = Nothing
        Me.lbl_41.Left = 2.936!
        Me.lbl_41.MultiLine = False
        Me.lbl_41.Name = "lbl_41"
        Me.lbl_41.Style = "text-align: right; vertical-align: middle"
        Me.lbl_41.Text = "R"
        Me.lbl_41.Top = 4.71304!
        Me.lbl_41.Width = 0.2017495!
        '
        'txt_Eye_DirectLight_R
        '
        Me.txt_Eye_DirectLight_R.Height = 0.1875!
        Me.txt_Eye_DirectLight_R.HyperLink = Nothing
        Me.txt_Eye_DirectLight_R.Left = 3.138!
        Me.txt_Eye_DirectLight_R.MultiLine = False
        Me.txt_Eye_DirectLight_R.Name = "txt_Eye_DirectLight_R"
        Me.txt_Eye_DirectLight_R.Style = "text-align: right; text-decoration: underline; vertical-align: middle"
        Me.txt_Eye_DirectLight_R.Text = ""
        Me.txt_Eye_DirectLight_R.Top = 4.713!
        Me.txt_Eye_DirectLight_R.Width = 0.3699999!
        '
        'lbl_42
        '
        Me.lbl_42.Height = 0.1875!
        Me.lbl_42.HyperLink = Nothing
        Me.lbl_42.Left = 3.508!
        Me.lbl_42.MultiLine = False
        Me.lbl_42.Name = "lbl_42"
        Me.lbl_42.Style = "text-align: left; vertical-align: middle"
        Me.lbl_42.Text = "mm"
        Me.lbl_42.Top = 4.713!
        Me.lbl_42.Width = 0.3579995!
        '
        'chk_Eye_React2Light_0
        '
        Me.chk_Eye_React2Light_0.Height = 0.2!
        Me.chk_Eye_React2Light_0.Left = 1.768!
        Me.chk_Eye_React2Light_0.Name = "chk_Eye_React2Light_0"
        Me.chk_Eye_React2Light_0.Style = ""
        Me.chk_Eye_React2Light_0.Text = "Little/none"
        Me.chk_Eye_React2Light_0.Top = 5.087002!
        Me.chk_Eye_React2Light_0.Width = 0.865!
        '
        'lbl_44
        '
        Me.lbl_44.Height = 0.3750001!
        Me.lbl_44.HyperLink = Nothing
        Me.lbl_44.Left = 1.490116E-08!
        Me.lbl_44.Name = "lbl_44"
        Me.lbl_44.Style = "text-align: left; vertical-align: middle"
        Me.lbl_44.Text = "Reaction to light:"
        Me.lbl_44.Top = 4.999002!
        Me.lbl_44.Width = 1.75!
        '
        'lbl_45
        '
        Me.lbl_45.Height = 0.3750001!
        Me.lbl_45.HyperLink = Nothing
        Me.lbl_45.Left = 0.009000197!
        Me.lbl_45.Name = "lbl_45"
        Me.lbl_45.Style = "text-align: left; vertical-align: middle"
        Me.lbl_45.Text = "Rebound dilation:"
        Me.lbl_45.Top = 5.374002!
        Me.lbl_45.Width = 1.75!
        '
        'chk_Eye_ReboundDilation_1
        '
        Me.chk_Eye_ReboundDilation_1.Height = 0.2!
        Me.chk_Eye_ReboundDilation_1.Left = 1.768!
        Me.chk_Eye_ReboundDilation_1.Name = "chk_Eye_ReboundDilation_1"
        Me.chk_Eye_ReboundDilation_1.Style = ""
        Me.chk_Eye_ReboundDilation_1.Text = "Present"
        Me.chk_Eye_ReboundDilation_1.Top = 5.462005!
        Me.chk_Eye_ReboundDilation_1.Width = 0.865!
        '
        'chk_Eye_React2Light_1
        '
        Me.chk_Eye_React2Light_1.Height = 0.2!
        Me.chk_Eye_React2Light_1.Left = 2.937!
        Me.chk_Eye_React2Light_1.Name = "chk_Eye_React2Light_1"
        Me.chk_Eye_React2Light_1.Style = ""
        Me.chk_Eye_React2Light_1.Text = "Slow"
        Me.chk_Eye_React2Light_1.Top = 5.087005!
        Me.chk_Eye_React2Light_1.Width = 1.196!
        '
        'chk_Eye_ReboundDilation_0
        '
        Me.chk_Eye_ReboundDilation_0.Height = 0.2!
        Me.chk_Eye_ReboundDilation_0.Left = 2.946!
        Me.chk_Eye_ReboundDilation_0.Name = "chk_Eye_ReboundDilation_0"
        Me.chk_Eye_ReboundDilation_0.Style = ""
        Me.chk_Eye_ReboundDilation_0.Text = "Not present"
        Me.chk_Eye_ReboundDilation_0.Top = 5.462005!
        Me.chk_Eye_ReboundDilation_0.Width = 1.196!
        '
        'chk_Eye_React2Light_2
        '
        Me.chk_Eye_React2Light_2.Height = 0.2!
        Me.chk_Eye_React2Light_2.Left = 4.259!
        Me.chk_Eye_React2Light_2.Name = "chk_Eye_React2Light_2"
        Me.chk_Eye_React2Light_2.Style = ""
        Me.chk_Eye_React2Light_2.Text = "Normal (within 1 second)"
        Me.chk_Eye_React2Light_2.Top = 5.087002!
        Me.chk_Eye_React2Light_2.Width = 1.991!
        '
        'chk_AtRisk_Eye_0
        '
        Me.chk_AtRisk_Eye_0.Height = 0.2!
        Me.chk_AtRisk_Eye_0.Left = 6.812!
        Me.chk_AtRisk_Eye_0.Name = "chk_AtRisk_Eye_0"
        Me.chk_AtRisk_Eye_0.Style = ""
        Me.chk_AtRisk_Eye_0.Text = "No"
        Me.chk_AtRisk_Eye_0.Top = 5.499002!
        Me.chk_AtRisk_Eye_0.Width = 0.4279997!
        '
        'chk_AtRisk_Eye_1
        '
        Me.chk_AtRisk_Eye_1.Height = 0.2!
        Me.chk_AtRisk_Eye_1.Left = 6.187!
        Me.chk_AtRisk_Eye_1.Name = "chk_AtRisk_Eye_1"
        Me.chk_AtRisk_Eye_1.Style = ""
        Me.chk_AtRisk_Eye_1.Text = "Yes"
        Me.chk_AtRisk_Eye_1.Top = 5.499002!
        Me.chk_AtRisk_Eye_1.Width = 0.6250001!
        '
        'lbl_46
        '
        Me.lbl_46.Height = 0.2000003!
        Me.lbl_46.HyperLink = Nothing
        Me.lbl_46.Left = 5.135!
        Me.lbl_46.MultiLine = False
        Me.lbl_46.Name = "lbl_46"
        Me.lbl_46.Style = "font-size: 14.25pt; font-weight: bold; text-align: right; vertical-align: middle"
        Me.lbl_46.Text = "AT RISK"
        Me.lbl_46.Top = 5.499002!
        Me.lbl_46.Width = 0.937!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.9369999!
        Me.Line1.Width = 7.312!
        Me.Line1.X1 = 0.0!
        Me.Line1.X2 = 7.312!
        Me.Line1.Y1 = 0.9369999!
        Me.Line1.Y2 = 0.9369999!
        '
        'Line2
        '
        Me.Line2.Height = 0.0!
        Me.Line2.Left = 0.0!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 3.188!
        Me.Line2.Width = 7.312!
        Me.Line2.X1 = 0.0!
        Me.Line2.X2 = 7.312!
        Me.Line2.Y1 = 3.188!
        Me.Line2.Y2 = 3.188!
        '
        'Line3
        '
        Me.Line3.Height = 0.0!
        Me.Line3.Left = 0.0!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 0.062!
        Me.Line3.Width = 7.312!
        Me.Line3.X1 = 0.0!
        Me.Line3.X2 = 7.312!
        Me.Line3.Y1 = 0.062!
        Me.Line3.Y2 = 0.062!
        '
        'lbl_vSpace
        '
        Me.lbl_vSpace.Height = 0.3120003!
        Me.lbl_vSpace.HyperLink = Nothing
        Me.lbl_vSpace.Left = 3.0!
        Me.lbl_vSpace.MultiLine = False
        Me.lbl_vSpace.Name = "lbl_vSpace"
        Me.lbl_vSpace.Style = "text-align: center; vertical-align: middle"
        Me.lbl_vSpace.Text = "vert. space"
        Me.lbl_vSpace.Top = 3.25!
        Me.lbl_vSpace.Width = 0.9999998!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptImpAss_Eyes
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.376!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.chk_Eye_Contacts_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_Contacts_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_Nystagmus_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_Nystagmus_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_Conjunctiva_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_Tracking_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_Tracking_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_Conjunctiva_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_GeneralObs_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_PupilSize_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_PupilSize_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_GeneralObs_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_GeneralObs_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Eye_GeneralObs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_SmoothPursuit_P_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_SmoothPursuit_P_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_SmoothPursuit_NP_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_SmoothPursuit_NP_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_DistinctNyst_P_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_DistinctNyst_P_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_DistinctNyst_NP_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_DistinctNyst_NP_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_OnsetNyst_P_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_OnsetNyst_P_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_OnsetNyst_NP_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_OnsetNyst_NP_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_VerticalNyst_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_VerticalNyst_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_LackConvergence_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_LackConvergence_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Eye_RoomLight_L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Eye_RoomLight_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Eye_Darkness_L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Eye_Darkness_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Eye_DirectLight_L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Eye_DirectLight_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_React2Light_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_ReboundDilation_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_React2Light_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_ReboundDilation_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_Eye_React2Light_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AtRisk_Eye_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AtRisk_Eye_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_vSpace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents chk_Eye_Contacts_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_Contacts_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_01 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_02 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_Nystagmus_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_Nystagmus_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_Conjunctiva_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_Tracking_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_Tracking_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_03 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_04 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_Conjunctiva_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_GeneralObs_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_PupilSize_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_PupilSize_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_05 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_06 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_GeneralObs_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_GeneralObs_2 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents txt_Eye_GeneralObs As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents lbl_07 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_08 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_SmoothPursuit_P_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_SmoothPursuit_P_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_SmoothPursuit_NP_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_SmoothPursuit_NP_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_DistinctNyst_P_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_DistinctNyst_P_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_DistinctNyst_NP_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_DistinctNyst_NP_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_21 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_OnsetNyst_P_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_OnsetNyst_P_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_OnsetNyst_NP_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_OnsetNyst_NP_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_19 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_20 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_VerticalNyst_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_23 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_22 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_VerticalNyst_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_LackConvergence_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_25 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_24 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_LackConvergence_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_26 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_09 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_27 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_28 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Eye_RoomLight_L As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_29 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_30 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Eye_RoomLight_R As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_31 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_32 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_37 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_33 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Eye_Darkness_L As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_34 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_35 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Eye_Darkness_R As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_36 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_38 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_43 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_39 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Eye_DirectLight_L As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_40 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_41 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Eye_DirectLight_R As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_42 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_React2Light_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_44 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents lbl_45 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents chk_Eye_ReboundDilation_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_React2Light_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_ReboundDilation_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_Eye_React2Light_2 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_AtRisk_Eye_0 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_AtRisk_Eye_1 As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents lbl_46 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents lbl_vSpace As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
