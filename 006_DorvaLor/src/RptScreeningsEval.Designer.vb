Imports System.ComponentModel
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel

Partial Public Class RptScreeningsEval
    Inherits NABaseRpt

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptScreeningsEval))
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
        Me.lbl_Dtl6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Grade = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisN_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisN_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisN_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisN_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisN_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisN_Measure = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisN_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisF_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisF_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisF_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisF_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisF_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisF_Measure = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisF_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisC_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisC_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisC_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisC_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisC_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisC_Measure = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_VisC_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hear_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hear_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hear_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hear_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hear_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hear_Measure = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hear_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_HtWt_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_HtWt_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_HtWt_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_HtWt_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_HtWt_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_HtWt_Measure = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_HtWt_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Spinal_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Spinal_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Spinal_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Spinal_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Spinal_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Spinal_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Acanth_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Acanth_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Acanth_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Acanth_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Acanth_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Acanth_Measure = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Acanth_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dental_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dental_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dental_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dental_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dental_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dental_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BP_Concern = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BP_Referred = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BP_DateLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BP_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BP_Measure = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BP_NotesLbl = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_BP_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Spinal_Measure = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Spinal_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_VisN_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_VisF_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_VisC_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Hear_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_HtWt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Acanth_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Dental_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_BP_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Dental_Measure = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisN_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisN_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisN_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisN_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisN_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisN_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisN_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisF_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisF_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisF_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisF_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisF_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisF_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisF_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisC_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisC_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisC_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisC_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisC_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisC_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisC_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hear_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hear_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hear_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hear_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hear_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hear_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hear_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_HtWt_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_HtWt_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_HtWt_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_HtWt_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_HtWt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_HtWt_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_HtWt_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Spinal_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Spinal_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Spinal_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Spinal_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Spinal_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Spinal_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Acanth_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Acanth_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Acanth_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Acanth_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Acanth_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Acanth_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Acanth_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dental_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dental_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dental_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dental_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dental_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dental_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP_Concern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP_DateLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP_NotesLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP_Hdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Spinal_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Spinal_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisN_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisF_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_VisC_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hear_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_HtWt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Acanth_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dental_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_BP_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dental_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_Dtl4, Me.lbl_Dtl5, Me.lbl_StudID, Me.lbl_StudName, Me.lbl_DOB, Me.lbl_Gender, Me.lbl_Dtl6, Me.lbl_Grade, Me.lbl_VisN_Hdr, Me.lbl_VisN_Concern, Me.lbl_VisN_Referred, Me.lbl_VisN_DateLbl, Me.lbl_VisN_Date, Me.lbl_VisN_Measure, Me.lbl_VisN_NotesLbl, Me.lbl_VisF_Hdr, Me.lbl_VisF_Concern, Me.lbl_VisF_Referred, Me.lbl_VisF_DateLbl, Me.lbl_VisF_Date, Me.lbl_VisF_Measure, Me.lbl_VisF_NotesLbl, Me.lbl_VisC_Hdr, Me.lbl_VisC_Concern, Me.lbl_VisC_Referred, Me.lbl_VisC_DateLbl, Me.lbl_VisC_Date, Me.lbl_VisC_Measure, Me.lbl_VisC_NotesLbl, Me.lbl_Hear_Hdr, Me.lbl_Hear_Concern, Me.lbl_Hear_Referred, Me.lbl_Hear_DateLbl, Me.lbl_Hear_Date, Me.lbl_Hear_Measure, Me.lbl_Hear_NotesLbl, Me.lbl_HtWt_Hdr, Me.lbl_HtWt_Concern, Me.lbl_HtWt_Referred, Me.lbl_HtWt_DateLbl, Me.lbl_HtWt_Date, Me.lbl_HtWt_Measure, Me.lbl_HtWt_NotesLbl, Me.lbl_Spinal_Hdr, Me.lbl_Spinal_Concern, Me.lbl_Spinal_Referred, Me.lbl_Spinal_DateLbl, Me.lbl_Spinal_Date, Me.lbl_Spinal_NotesLbl, Me.lbl_Acanth_Hdr, Me.lbl_Acanth_Concern, Me.lbl_Acanth_Referred, Me.lbl_Acanth_DateLbl, Me.lbl_Acanth_Date, Me.lbl_Acanth_Measure, Me.lbl_Acanth_NotesLbl, Me.lbl_Dental_Hdr, Me.lbl_Dental_Concern, Me.lbl_Dental_Referred, Me.lbl_Dental_DateLbl, Me.lbl_Dental_Date, Me.lbl_Dental_NotesLbl, Me.lbl_BP_Concern, Me.lbl_BP_Referred, Me.lbl_BP_DateLbl, Me.lbl_BP_Date, Me.lbl_BP_Measure, Me.lbl_BP_NotesLbl, Me.lbl_BP_Hdr, Me.lbl_Spinal_Measure, Me.lbl_Spinal_Notes, Me.lbl_VisN_Notes, Me.lbl_VisF_Notes, Me.lbl_VisC_Notes, Me.lbl_Hear_Notes, Me.lbl_HtWt_Notes, Me.lbl_Acanth_Notes, Me.lbl_Dental_Notes, Me.lbl_BP_Notes, Me.lbl_Dental_Measure})
        Me.Detail.Height = 8.281247!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        Me.Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.After
        '
        'lbl_Dtl1
        '
        Me.lbl_Dtl1.Height = 0.1875!
        Me.lbl_Dtl1.HyperLink = Nothing
        Me.lbl_Dtl1.Left = 0.0625!
        Me.lbl_Dtl1.MultiLine = False
        Me.lbl_Dtl1.Name = "lbl_Dtl1"
        Me.lbl_Dtl1.Style = "text-align: right"
        Me.lbl_Dtl1.Text = "Student ID:"
        Me.lbl_Dtl1.Top = 0.3125!
        Me.lbl_Dtl1.Width = 1.125!
        '
        'lbl_Dtl2
        '
        Me.lbl_Dtl2.Height = 0.1875!
        Me.lbl_Dtl2.HyperLink = Nothing
        Me.lbl_Dtl2.Left = 0.0625!
        Me.lbl_Dtl2.MultiLine = False
        Me.lbl_Dtl2.Name = "lbl_Dtl2"
        Me.lbl_Dtl2.Style = "text-align: right"
        Me.lbl_Dtl2.Text = "Student Name:"
        Me.lbl_Dtl2.Top = 0.0625!
        Me.lbl_Dtl2.Width = 1.125!
        '
        'lbl_Dtl4
        '
        Me.lbl_Dtl4.Height = 0.1875!
        Me.lbl_Dtl4.HyperLink = Nothing
        Me.lbl_Dtl4.Left = 4.5!
        Me.lbl_Dtl4.MultiLine = False
        Me.lbl_Dtl4.Name = "lbl_Dtl4"
        Me.lbl_Dtl4.Style = "text-align: right"
        Me.lbl_Dtl4.Text = "Date of Birth:"
        Me.lbl_Dtl4.Top = 0.0625!
        Me.lbl_Dtl4.Width = 1.125!
        '
        'lbl_Dtl5
        '
        Me.lbl_Dtl5.Height = 0.1875!
        Me.lbl_Dtl5.HyperLink = Nothing
        Me.lbl_Dtl5.Left = 4.5!
        Me.lbl_Dtl5.MultiLine = False
        Me.lbl_Dtl5.Name = "lbl_Dtl5"
        Me.lbl_Dtl5.Style = "text-align: right"
        Me.lbl_Dtl5.Text = "Gender:"
        Me.lbl_Dtl5.Top = 0.3125!
        Me.lbl_Dtl5.Width = 1.125!
        '
        'lbl_StudID
        '
        Me.lbl_StudID.Height = 0.1875!
        Me.lbl_StudID.HyperLink = Nothing
        Me.lbl_StudID.Left = 1.25!
        Me.lbl_StudID.MultiLine = False
        Me.lbl_StudID.Name = "lbl_StudID"
        Me.lbl_StudID.Style = "text-decoration: underline"
        Me.lbl_StudID.Text = Nothing
        Me.lbl_StudID.Top = 0.3125!
        Me.lbl_StudID.Width = 1.125!
        '
        'lbl_StudName
        '
        Me.lbl_StudName.Height = 0.1875!
        Me.lbl_StudName.HyperLink = Nothing
        Me.lbl_StudName.Left = 1.25!
        Me.lbl_StudName.Name = "lbl_StudName"
        Me.lbl_StudName.Style = "font-weight: bold; text-decoration: underline"
        Me.lbl_StudName.Text = Nothing
        Me.lbl_StudName.Top = 0.0625!
        Me.lbl_StudName.Width = 2.75!
        '
        'lbl_DOB
        '
        Me.lbl_DOB.Height = 0.1875!
        Me.lbl_DOB.HyperLink = Nothing
        Me.lbl_DOB.Left = 5.6875!
        Me.lbl_DOB.MultiLine = False
        Me.lbl_DOB.Name = "lbl_DOB"
        Me.lbl_DOB.Style = "text-decoration: underline"
        Me.lbl_DOB.Text = Nothing
        Me.lbl_DOB.Top = 0.0625!
        Me.lbl_DOB.Width = 0.75!
        '
        'lbl_Gender
        '
        Me.lbl_Gender.Height = 0.1875!
        Me.lbl_Gender.HyperLink = Nothing
        Me.lbl_Gender.Left = 5.6875!
        Me.lbl_Gender.MultiLine = False
        Me.lbl_Gender.Name = "lbl_Gender"
        Me.lbl_Gender.Style = "text-decoration: underline"
        Me.lbl_Gender.Text = Nothing
        Me.lbl_Gender.Top = 0.3125!
        Me.lbl_Gender.Width = 0.75!
        '
        'lbl_Dtl6
        '
        Me.lbl_Dtl6.Height = 0.1875!
        Me.lbl_Dtl6.HyperLink = Nothing
        Me.lbl_Dtl6.Left = 2.6875!
        Me.lbl_Dtl6.MultiLine = False
        Me.lbl_Dtl6.Name = "lbl_Dtl6"
        Me.lbl_Dtl6.Style = "text-align: right"
        Me.lbl_Dtl6.Text = "Grade:"
        Me.lbl_Dtl6.Top = 0.3125!
        Me.lbl_Dtl6.Width = 0.75!
        '
        'lbl_Grade
        '
        Me.lbl_Grade.Height = 0.1875!
        Me.lbl_Grade.HyperLink = Nothing
        Me.lbl_Grade.Left = 3.5!
        Me.lbl_Grade.MultiLine = False
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "text-decoration: underline"
        Me.lbl_Grade.Text = Nothing
        Me.lbl_Grade.Top = 0.3125!
        Me.lbl_Grade.Width = 0.5!
        '
        'lbl_VisN_Hdr
        '
        Me.lbl_VisN_Hdr.DataField = ""
        Me.lbl_VisN_Hdr.Height = 0.281!
        Me.lbl_VisN_Hdr.HyperLink = Nothing
        Me.lbl_VisN_Hdr.Left = 0.062!
        Me.lbl_VisN_Hdr.MultiLine = False
        Me.lbl_VisN_Hdr.Name = "lbl_VisN_Hdr"
        Me.lbl_VisN_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align:" &
    " bottom; ddo-char-set: 0"
        Me.lbl_VisN_Hdr.Text = "Vision (Near)"
        Me.lbl_VisN_Hdr.Top = 0.625!
        Me.lbl_VisN_Hdr.Width = 1.375!
        '
        'lbl_VisN_Concern
        '
        Me.lbl_VisN_Concern.DataField = ""
        Me.lbl_VisN_Concern.Height = 0.1875!
        Me.lbl_VisN_Concern.HyperLink = Nothing
        Me.lbl_VisN_Concern.Left = 1.521!
        Me.lbl_VisN_Concern.MultiLine = False
        Me.lbl_VisN_Concern.Name = "lbl_VisN_Concern"
        Me.lbl_VisN_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-ch" &
    "ar-set: 0"
        Me.lbl_VisN_Concern.Text = "Concern"
        Me.lbl_VisN_Concern.Top = 0.72!
        Me.lbl_VisN_Concern.Width = 4.354001!
        '
        'lbl_VisN_Referred
        '
        Me.lbl_VisN_Referred.DataField = ""
        Me.lbl_VisN_Referred.Height = 0.1875!
        Me.lbl_VisN_Referred.HyperLink = Nothing
        Me.lbl_VisN_Referred.Left = 6.021!
        Me.lbl_VisN_Referred.MultiLine = False
        Me.lbl_VisN_Referred.Name = "lbl_VisN_Referred"
        Me.lbl_VisN_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisN_Referred.Text = "(referral sent)"
        Me.lbl_VisN_Referred.Top = 0.72!
        Me.lbl_VisN_Referred.Width = 1.291!
        '
        'lbl_VisN_DateLbl
        '
        Me.lbl_VisN_DateLbl.DataField = ""
        Me.lbl_VisN_DateLbl.Height = 0.1875!
        Me.lbl_VisN_DateLbl.HyperLink = Nothing
        Me.lbl_VisN_DateLbl.Left = 1.084!
        Me.lbl_VisN_DateLbl.MultiLine = False
        Me.lbl_VisN_DateLbl.Name = "lbl_VisN_DateLbl"
        Me.lbl_VisN_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisN_DateLbl.Text = "Date:"
        Me.lbl_VisN_DateLbl.Top = 1.012!
        Me.lbl_VisN_DateLbl.Width = 0.437!
        '
        'lbl_VisN_Date
        '
        Me.lbl_VisN_Date.DataField = ""
        Me.lbl_VisN_Date.Height = 0.1875!
        Me.lbl_VisN_Date.HyperLink = Nothing
        Me.lbl_VisN_Date.Left = 1.522!
        Me.lbl_VisN_Date.MultiLine = False
        Me.lbl_VisN_Date.Name = "lbl_VisN_Date"
        Me.lbl_VisN_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisN_Date.Text = Nothing
        Me.lbl_VisN_Date.Top = 1.012!
        Me.lbl_VisN_Date.Width = 0.9999998!
        '
        'lbl_VisN_Measure
        '
        Me.lbl_VisN_Measure.DataField = ""
        Me.lbl_VisN_Measure.Height = 0.1875!
        Me.lbl_VisN_Measure.HyperLink = Nothing
        Me.lbl_VisN_Measure.Left = 2.835!
        Me.lbl_VisN_Measure.Name = "lbl_VisN_Measure"
        Me.lbl_VisN_Measure.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisN_Measure.Text = Nothing
        Me.lbl_VisN_Measure.Top = 1.012!
        Me.lbl_VisN_Measure.Width = 4.499999!
        '
        'lbl_VisN_NotesLbl
        '
        Me.lbl_VisN_NotesLbl.DataField = ""
        Me.lbl_VisN_NotesLbl.Height = 0.1875!
        Me.lbl_VisN_NotesLbl.HyperLink = Nothing
        Me.lbl_VisN_NotesLbl.Left = 1.084!
        Me.lbl_VisN_NotesLbl.MultiLine = False
        Me.lbl_VisN_NotesLbl.Name = "lbl_VisN_NotesLbl"
        Me.lbl_VisN_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisN_NotesLbl.Text = "Notes:"
        Me.lbl_VisN_NotesLbl.Top = 1.2!
        Me.lbl_VisN_NotesLbl.Width = 0.437!
        '
        'lbl_VisF_Hdr
        '
        Me.lbl_VisF_Hdr.DataField = ""
        Me.lbl_VisF_Hdr.Height = 0.281!
        Me.lbl_VisF_Hdr.HyperLink = Nothing
        Me.lbl_VisF_Hdr.Left = 0.06200004!
        Me.lbl_VisF_Hdr.MultiLine = False
        Me.lbl_VisF_Hdr.Name = "lbl_VisF_Hdr"
        Me.lbl_VisF_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align" &
    ": bottom; ddo-char-set: 0"
        Me.lbl_VisF_Hdr.Text = "Vision (Far)"
        Me.lbl_VisF_Hdr.Top = 1.475!
        Me.lbl_VisF_Hdr.Width = 1.375!
        '
        'lbl_VisF_Concern
        '
        Me.lbl_VisF_Concern.DataField = ""
        Me.lbl_VisF_Concern.Height = 0.1875!
        Me.lbl_VisF_Concern.HyperLink = Nothing
        Me.lbl_VisF_Concern.Left = 1.521!
        Me.lbl_VisF_Concern.MultiLine = False
        Me.lbl_VisF_Concern.Name = "lbl_VisF_Concern"
        Me.lbl_VisF_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-c" &
    "har-set: 0"
        Me.lbl_VisF_Concern.Text = "Concern"
        Me.lbl_VisF_Concern.Top = 1.57!
        Me.lbl_VisF_Concern.Width = 4.354001!
        '
        'lbl_VisF_Referred
        '
        Me.lbl_VisF_Referred.DataField = ""
        Me.lbl_VisF_Referred.Height = 0.1875!
        Me.lbl_VisF_Referred.HyperLink = Nothing
        Me.lbl_VisF_Referred.Left = 6.021!
        Me.lbl_VisF_Referred.MultiLine = False
        Me.lbl_VisF_Referred.Name = "lbl_VisF_Referred"
        Me.lbl_VisF_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisF_Referred.Text = "(referral sent)"
        Me.lbl_VisF_Referred.Top = 1.568!
        Me.lbl_VisF_Referred.Width = 1.291001!
        '
        'lbl_VisF_DateLbl
        '
        Me.lbl_VisF_DateLbl.DataField = ""
        Me.lbl_VisF_DateLbl.Height = 0.1875!
        Me.lbl_VisF_DateLbl.HyperLink = Nothing
        Me.lbl_VisF_DateLbl.Left = 1.085!
        Me.lbl_VisF_DateLbl.MultiLine = False
        Me.lbl_VisF_DateLbl.Name = "lbl_VisF_DateLbl"
        Me.lbl_VisF_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisF_DateLbl.Text = "Date:"
        Me.lbl_VisF_DateLbl.Top = 1.85!
        Me.lbl_VisF_DateLbl.Width = 0.437!
        '
        'lbl_VisF_Date
        '
        Me.lbl_VisF_Date.DataField = ""
        Me.lbl_VisF_Date.Height = 0.1875!
        Me.lbl_VisF_Date.HyperLink = Nothing
        Me.lbl_VisF_Date.Left = 1.522!
        Me.lbl_VisF_Date.MultiLine = False
        Me.lbl_VisF_Date.Name = "lbl_VisF_Date"
        Me.lbl_VisF_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisF_Date.Text = Nothing
        Me.lbl_VisF_Date.Top = 1.851!
        Me.lbl_VisF_Date.Width = 1.0!
        '
        'lbl_VisF_Measure
        '
        Me.lbl_VisF_Measure.DataField = ""
        Me.lbl_VisF_Measure.Height = 0.1875!
        Me.lbl_VisF_Measure.HyperLink = Nothing
        Me.lbl_VisF_Measure.Left = 2.835!
        Me.lbl_VisF_Measure.Name = "lbl_VisF_Measure"
        Me.lbl_VisF_Measure.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisF_Measure.Text = Nothing
        Me.lbl_VisF_Measure.Top = 1.85!
        Me.lbl_VisF_Measure.Width = 4.500001!
        '
        'lbl_VisF_NotesLbl
        '
        Me.lbl_VisF_NotesLbl.DataField = ""
        Me.lbl_VisF_NotesLbl.Height = 0.1875!
        Me.lbl_VisF_NotesLbl.HyperLink = Nothing
        Me.lbl_VisF_NotesLbl.Left = 1.085!
        Me.lbl_VisF_NotesLbl.MultiLine = False
        Me.lbl_VisF_NotesLbl.Name = "lbl_VisF_NotesLbl"
        Me.lbl_VisF_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisF_NotesLbl.Text = "Notes:"
        Me.lbl_VisF_NotesLbl.Top = 2.026!
        Me.lbl_VisF_NotesLbl.Width = 0.437!
        '
        'lbl_VisC_Hdr
        '
        Me.lbl_VisC_Hdr.DataField = ""
        Me.lbl_VisC_Hdr.Height = 0.281!
        Me.lbl_VisC_Hdr.HyperLink = Nothing
        Me.lbl_VisC_Hdr.Left = 0.06200001!
        Me.lbl_VisC_Hdr.MultiLine = False
        Me.lbl_VisC_Hdr.Name = "lbl_VisC_Hdr"
        Me.lbl_VisC_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align" &
    ": bottom; ddo-char-set: 0"
        Me.lbl_VisC_Hdr.Text = "Vision (Color)"
        Me.lbl_VisC_Hdr.Top = 2.325!
        Me.lbl_VisC_Hdr.Width = 1.375!
        '
        'lbl_VisC_Concern
        '
        Me.lbl_VisC_Concern.DataField = ""
        Me.lbl_VisC_Concern.Height = 0.1875!
        Me.lbl_VisC_Concern.HyperLink = Nothing
        Me.lbl_VisC_Concern.Left = 1.521!
        Me.lbl_VisC_Concern.MultiLine = False
        Me.lbl_VisC_Concern.Name = "lbl_VisC_Concern"
        Me.lbl_VisC_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-c" &
    "har-set: 0"
        Me.lbl_VisC_Concern.Text = "Concern"
        Me.lbl_VisC_Concern.Top = 2.418!
        Me.lbl_VisC_Concern.Width = 4.354001!
        '
        'lbl_VisC_Referred
        '
        Me.lbl_VisC_Referred.DataField = ""
        Me.lbl_VisC_Referred.Height = 0.1875!
        Me.lbl_VisC_Referred.HyperLink = Nothing
        Me.lbl_VisC_Referred.Left = 6.021!
        Me.lbl_VisC_Referred.MultiLine = False
        Me.lbl_VisC_Referred.Name = "lbl_VisC_Referred"
        Me.lbl_VisC_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisC_Referred.Text = "(referral sent)"
        Me.lbl_VisC_Referred.Top = 2.418!
        Me.lbl_VisC_Referred.Width = 1.291001!
        '
        'lbl_VisC_DateLbl
        '
        Me.lbl_VisC_DateLbl.DataField = ""
        Me.lbl_VisC_DateLbl.Height = 0.1875!
        Me.lbl_VisC_DateLbl.HyperLink = Nothing
        Me.lbl_VisC_DateLbl.Left = 1.084!
        Me.lbl_VisC_DateLbl.MultiLine = False
        Me.lbl_VisC_DateLbl.Name = "lbl_VisC_DateLbl"
        Me.lbl_VisC_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisC_DateLbl.Text = "Date:"
        Me.lbl_VisC_DateLbl.Top = 2.7!
        Me.lbl_VisC_DateLbl.Width = 0.437!
        '
        'lbl_VisC_Date
        '
        Me.lbl_VisC_Date.DataField = ""
        Me.lbl_VisC_Date.Height = 0.1875!
        Me.lbl_VisC_Date.HyperLink = Nothing
        Me.lbl_VisC_Date.Left = 1.521!
        Me.lbl_VisC_Date.MultiLine = False
        Me.lbl_VisC_Date.Name = "lbl_VisC_Date"
        Me.lbl_VisC_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisC_Date.Text = Nothing
        Me.lbl_VisC_Date.Top = 2.7!
        Me.lbl_VisC_Date.Width = 1.0!
        '
        'lbl_VisC_Measure
        '
        Me.lbl_VisC_Measure.DataField = ""
        Me.lbl_VisC_Measure.Height = 0.1875!
        Me.lbl_VisC_Measure.HyperLink = Nothing
        Me.lbl_VisC_Measure.Left = 2.835!
        Me.lbl_VisC_Measure.Name = "lbl_VisC_Measure"
        Me.lbl_VisC_Measure.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisC_Measure.Text = Nothing
        Me.lbl_VisC_Measure.Top = 2.7!
        Me.lbl_VisC_Measure.Width = 4.500001!
        '
        'lbl_VisC_NotesLbl
        '
        Me.lbl_VisC_NotesLbl.DataField = ""
        Me.lbl_VisC_NotesLbl.Height = 0.1875!
        Me.lbl_VisC_NotesLbl.HyperLink = Nothing
        Me.lbl_VisC_NotesLbl.Left = 1.084!
        Me.lbl_VisC_NotesLbl.MultiLine = False
        Me.lbl_VisC_NotesLbl.Name = "lbl_VisC_NotesLbl"
        Me.lbl_VisC_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_VisC_NotesLbl.Text = "Notes:"
        Me.lbl_VisC_NotesLbl.Top = 2.9!
        Me.lbl_VisC_NotesLbl.Width = 0.437!
        '
        'lbl_Hear_Hdr
        '
        Me.lbl_Hear_Hdr.DataField = ""
        Me.lbl_Hear_Hdr.Height = 0.281!
        Me.lbl_Hear_Hdr.HyperLink = Nothing
        Me.lbl_Hear_Hdr.Left = 0.063!
        Me.lbl_Hear_Hdr.MultiLine = False
        Me.lbl_Hear_Hdr.Name = "lbl_Hear_Hdr"
        Me.lbl_Hear_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align" &
    ": bottom; ddo-char-set: 0"
        Me.lbl_Hear_Hdr.Text = "Hearing"
        Me.lbl_Hear_Hdr.Top = 3.175!
        Me.lbl_Hear_Hdr.Width = 1.375!
        '
        'lbl_Hear_Concern
        '
        Me.lbl_Hear_Concern.DataField = ""
        Me.lbl_Hear_Concern.Height = 0.1875!
        Me.lbl_Hear_Concern.HyperLink = Nothing
        Me.lbl_Hear_Concern.Left = 1.521!
        Me.lbl_Hear_Concern.MultiLine = False
        Me.lbl_Hear_Concern.Name = "lbl_Hear_Concern"
        Me.lbl_Hear_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-c" &
    "har-set: 0"
        Me.lbl_Hear_Concern.Text = "Concern"
        Me.lbl_Hear_Concern.Top = 3.268!
        Me.lbl_Hear_Concern.Width = 4.354001!
        '
        'lbl_Hear_Referred
        '
        Me.lbl_Hear_Referred.DataField = ""
        Me.lbl_Hear_Referred.Height = 0.1875!
        Me.lbl_Hear_Referred.HyperLink = Nothing
        Me.lbl_Hear_Referred.Left = 6.021!
        Me.lbl_Hear_Referred.MultiLine = False
        Me.lbl_Hear_Referred.Name = "lbl_Hear_Referred"
        Me.lbl_Hear_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Hear_Referred.Text = "(referral sent)"
        Me.lbl_Hear_Referred.Top = 3.268!
        Me.lbl_Hear_Referred.Width = 1.291001!
        '
        'lbl_Hear_DateLbl
        '
        Me.lbl_Hear_DateLbl.DataField = ""
        Me.lbl_Hear_DateLbl.Height = 0.1875!
        Me.lbl_Hear_DateLbl.HyperLink = Nothing
        Me.lbl_Hear_DateLbl.Left = 1.084!
        Me.lbl_Hear_DateLbl.MultiLine = False
        Me.lbl_Hear_DateLbl.Name = "lbl_Hear_DateLbl"
        Me.lbl_Hear_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Hear_DateLbl.Text = "Date:"
        Me.lbl_Hear_DateLbl.Top = 3.55!
        Me.lbl_Hear_DateLbl.Width = 0.437!
        '
        'lbl_Hear_Date
        '
        Me.lbl_Hear_Date.DataField = ""
        Me.lbl_Hear_Date.Height = 0.1875!
        Me.lbl_Hear_Date.HyperLink = Nothing
        Me.lbl_Hear_Date.Left = 1.521!
        Me.lbl_Hear_Date.MultiLine = False
        Me.lbl_Hear_Date.Name = "lbl_Hear_Date"
        Me.lbl_Hear_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Hear_Date.Text = Nothing
        Me.lbl_Hear_Date.Top = 3.55!
        Me.lbl_Hear_Date.Width = 1.0!
        '
        'lbl_Hear_Measure
        '
        Me.lbl_Hear_Measure.DataField = ""
        Me.lbl_Hear_Measure.Height = 0.1875!
        Me.lbl_Hear_Measure.HyperLink = Nothing
        Me.lbl_Hear_Measure.Left = 2.835!
        Me.lbl_Hear_Measure.MultiLine = False
        Me.lbl_Hear_Measure.Name = "lbl_Hear_Measure"
        Me.lbl_Hear_Measure.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Hear_Measure.Text = Nothing
        Me.lbl_Hear_Measure.Top = 3.55!
        Me.lbl_Hear_Measure.Width = 4.477!
        '
        'lbl_Hear_NotesLbl
        '
        Me.lbl_Hear_NotesLbl.DataField = ""
        Me.lbl_Hear_NotesLbl.Height = 0.1875!
        Me.lbl_Hear_NotesLbl.HyperLink = Nothing
        Me.lbl_Hear_NotesLbl.Left = 1.084!
        Me.lbl_Hear_NotesLbl.MultiLine = False
        Me.lbl_Hear_NotesLbl.Name = "lbl_Hear_NotesLbl"
        Me.lbl_Hear_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Hear_NotesLbl.Text = "Notes:"
        Me.lbl_Hear_NotesLbl.Top = 3.75!
        Me.lbl_Hear_NotesLbl.Width = 0.437!
        '
        'lbl_HtWt_Hdr
        '
        Me.lbl_HtWt_Hdr.DataField = ""
        Me.lbl_HtWt_Hdr.Height = 0.281!
        Me.lbl_HtWt_Hdr.HyperLink = Nothing
        Me.lbl_HtWt_Hdr.Left = 0.063!
        Me.lbl_HtWt_Hdr.MultiLine = False
        Me.lbl_HtWt_Hdr.Name = "lbl_HtWt_Hdr"
        Me.lbl_HtWt_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align" &
    ": bottom; ddo-char-set: 0"
        Me.lbl_HtWt_Hdr.Text = "Height/Weight"
        Me.lbl_HtWt_Hdr.Top = 4.025!
        Me.lbl_HtWt_Hdr.Width = 1.375!
        '
        'lbl_HtWt_Concern
        '
        Me.lbl_HtWt_Concern.DataField = ""
        Me.lbl_HtWt_Concern.Height = 0.1875!
        Me.lbl_HtWt_Concern.HyperLink = Nothing
        Me.lbl_HtWt_Concern.Left = 1.521!
        Me.lbl_HtWt_Concern.MultiLine = False
        Me.lbl_HtWt_Concern.Name = "lbl_HtWt_Concern"
        Me.lbl_HtWt_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-c" &
    "har-set: 0"
        Me.lbl_HtWt_Concern.Text = "Concern"
        Me.lbl_HtWt_Concern.Top = 4.119!
        Me.lbl_HtWt_Concern.Width = 4.354001!
        '
        'lbl_HtWt_Referred
        '
        Me.lbl_HtWt_Referred.DataField = ""
        Me.lbl_HtWt_Referred.Height = 0.1875!
        Me.lbl_HtWt_Referred.HyperLink = Nothing
        Me.lbl_HtWt_Referred.Left = 6.021!
        Me.lbl_HtWt_Referred.MultiLine = False
        Me.lbl_HtWt_Referred.Name = "lbl_HtWt_Referred"
        Me.lbl_HtWt_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_HtWt_Referred.Text = "(referral sent)"
        Me.lbl_HtWt_Referred.Top = 4.118!
        Me.lbl_HtWt_Referred.Width = 1.291001!
        '
        'lbl_HtWt_DateLbl
        '
        Me.lbl_HtWt_DateLbl.DataField = ""
        Me.lbl_HtWt_DateLbl.Height = 0.1875!
        Me.lbl_HtWt_DateLbl.HyperLink = Nothing
        Me.lbl_HtWt_DateLbl.Left = 1.084!
        Me.lbl_HtWt_DateLbl.MultiLine = False
        Me.lbl_HtWt_DateLbl.Name = "lbl_HtWt_DateLbl"
        Me.lbl_HtWt_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_HtWt_DateLbl.Text = "Date:"
        Me.lbl_HtWt_DateLbl.Top = 4.4!
        Me.lbl_HtWt_DateLbl.Width = 0.437!
        '
        'lbl_HtWt_Date
        '
        Me.lbl_HtWt_Date.DataField = ""
        Me.lbl_HtWt_Date.Height = 0.1875!
        Me.lbl_HtWt_Date.HyperLink = Nothing
        Me.lbl_HtWt_Date.Left = 1.521!
        Me.lbl_HtWt_Date.MultiLine = False
        Me.lbl_HtWt_Date.Name = "lbl_HtWt_Date"
        Me.lbl_HtWt_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_HtWt_Date.Text = Nothing
        Me.lbl_HtWt_Date.Top = 4.4!
        Me.lbl_HtWt_Date.Width = 1.0!
        '
        'lbl_HtWt_Measure
        '
        Me.lbl_HtWt_Measure.DataField = ""
        Me.lbl_HtWt_Measure.Height = 0.1875!
        Me.lbl_HtWt_Measure.HyperLink = Nothing
        Me.lbl_HtWt_Measure.Left = 2.835!
        Me.lbl_HtWt_Measure.Name = "lbl_HtWt_Measure"
        Me.lbl_HtWt_Measure.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_HtWt_Measure.Text = Nothing
        Me.lbl_HtWt_Measure.Top = 4.4!
        Me.lbl_HtWt_Measure.Width = 4.500001!
        '
        'lbl_HtWt_NotesLbl
        '
        Me.lbl_HtWt_NotesLbl.DataField = ""
        Me.lbl_HtWt_NotesLbl.Height = 0.1875!
        Me.lbl_HtWt_NotesLbl.HyperLink = Nothing
        Me.lbl_HtWt_NotesLbl.Left = 1.085!
        Me.lbl_HtWt_NotesLbl.MultiLine = False
        Me.lbl_HtWt_NotesLbl.Name = "lbl_HtWt_NotesLbl"
        Me.lbl_HtWt_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_HtWt_NotesLbl.Text = "Notes:"
        Me.lbl_HtWt_NotesLbl.Top = 4.587!
        Me.lbl_HtWt_NotesLbl.Width = 0.437!
        '
        'lbl_Spinal_Hdr
        '
        Me.lbl_Spinal_Hdr.DataField = ""
        Me.lbl_Spinal_Hdr.Height = 0.281!
        Me.lbl_Spinal_Hdr.HyperLink = Nothing
        Me.lbl_Spinal_Hdr.Left = 0.06300002!
        Me.lbl_Spinal_Hdr.MultiLine = False
        Me.lbl_Spinal_Hdr.Name = "lbl_Spinal_Hdr"
        Me.lbl_Spinal_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align" &
    ": bottom; ddo-char-set: 0"
        Me.lbl_Spinal_Hdr.Text = "Spinal"
        Me.lbl_Spinal_Hdr.Top = 4.875!
        Me.lbl_Spinal_Hdr.Width = 1.375!
        '
        'lbl_Spinal_Concern
        '
        Me.lbl_Spinal_Concern.DataField = ""
        Me.lbl_Spinal_Concern.Height = 0.1875!
        Me.lbl_Spinal_Concern.HyperLink = Nothing
        Me.lbl_Spinal_Concern.Left = 1.521!
        Me.lbl_Spinal_Concern.MultiLine = False
        Me.lbl_Spinal_Concern.Name = "lbl_Spinal_Concern"
        Me.lbl_Spinal_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-c" &
    "har-set: 0"
        Me.lbl_Spinal_Concern.Text = "Concern"
        Me.lbl_Spinal_Concern.Top = 4.968!
        Me.lbl_Spinal_Concern.Width = 4.354001!
        '
        'lbl_Spinal_Referred
        '
        Me.lbl_Spinal_Referred.DataField = ""
        Me.lbl_Spinal_Referred.Height = 0.1875!
        Me.lbl_Spinal_Referred.HyperLink = Nothing
        Me.lbl_Spinal_Referred.Left = 6.021!
        Me.lbl_Spinal_Referred.MultiLine = False
        Me.lbl_Spinal_Referred.Name = "lbl_Spinal_Referred"
        Me.lbl_Spinal_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Spinal_Referred.Text = "(referral sent)"
        Me.lbl_Spinal_Referred.Top = 4.968!
        Me.lbl_Spinal_Referred.Width = 1.291001!
        '
        'lbl_Spinal_DateLbl
        '
        Me.lbl_Spinal_DateLbl.DataField = ""
        Me.lbl_Spinal_DateLbl.Height = 0.1875!
        Me.lbl_Spinal_DateLbl.HyperLink = Nothing
        Me.lbl_Spinal_DateLbl.Left = 1.084!
        Me.lbl_Spinal_DateLbl.MultiLine = False
        Me.lbl_Spinal_DateLbl.Name = "lbl_Spinal_DateLbl"
        Me.lbl_Spinal_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Spinal_DateLbl.Text = "Date:"
        Me.lbl_Spinal_DateLbl.Top = 5.25!
        Me.lbl_Spinal_DateLbl.Width = 0.437!
        '
        'lbl_Spinal_Date
        '
        Me.lbl_Spinal_Date.DataField = ""
        Me.lbl_Spinal_Date.Height = 0.1875!
        Me.lbl_Spinal_Date.HyperLink = Nothing
        Me.lbl_Spinal_Date.Left = 1.521!
        Me.lbl_Spinal_Date.MultiLine = False
        Me.lbl_Spinal_Date.Name = "lbl_Spinal_Date"
        Me.lbl_Spinal_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Spinal_Date.Text = Nothing
        Me.lbl_Spinal_Date.Top = 5.25!
        Me.lbl_Spinal_Date.Width = 1.0!
        '
        'lbl_Spinal_NotesLbl
        '
        Me.lbl_Spinal_NotesLbl.DataField = ""
        Me.lbl_Spinal_NotesLbl.Height = 0.1875!
        Me.lbl_Spinal_NotesLbl.HyperLink = Nothing
        Me.lbl_Spinal_NotesLbl.Left = 1.084!
        Me.lbl_Spinal_NotesLbl.MultiLine = False
        Me.lbl_Spinal_NotesLbl.Name = "lbl_Spinal_NotesLbl"
        Me.lbl_Spinal_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Spinal_NotesLbl.Text = "Notes:"
        Me.lbl_Spinal_NotesLbl.Top = 5.45!
        Me.lbl_Spinal_NotesLbl.Width = 0.437!
        '
        'lbl_Acanth_Hdr
        '
        Me.lbl_Acanth_Hdr.DataField = ""
        Me.lbl_Acanth_Hdr.Height = 0.281!
        Me.lbl_Acanth_Hdr.HyperLink = Nothing
        Me.lbl_Acanth_Hdr.Left = 0.06299999!
        Me.lbl_Acanth_Hdr.MultiLine = False
        Me.lbl_Acanth_Hdr.Name = "lbl_Acanth_Hdr"
        Me.lbl_Acanth_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align" &
    ": bottom; ddo-char-set: 0"
        Me.lbl_Acanth_Hdr.Text = "Acanthosis"
        Me.lbl_Acanth_Hdr.Top = 5.725!
        Me.lbl_Acanth_Hdr.Width = 1.375!
        '
        'lbl_Acanth_Concern
        '
        Me.lbl_Acanth_Concern.DataField = ""
        Me.lbl_Acanth_Concern.Height = 0.1875!
        Me.lbl_Acanth_Concern.HyperLink = Nothing
        Me.lbl_Acanth_Concern.Left = 1.521!
        Me.lbl_Acanth_Concern.MultiLine = False
        Me.lbl_Acanth_Concern.Name = "lbl_Acanth_Concern"
        Me.lbl_Acanth_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-c" &
    "har-set: 0"
        Me.lbl_Acanth_Concern.Text = "Concern"
        Me.lbl_Acanth_Concern.Top = 5.818!
        Me.lbl_Acanth_Concern.Width = 4.354001!
        '
        'lbl_Acanth_Referred
        '
        Me.lbl_Acanth_Referred.DataField = ""
        Me.lbl_Acanth_Referred.Height = 0.1875!
        Me.lbl_Acanth_Referred.HyperLink = Nothing
        Me.lbl_Acanth_Referred.Left = 6.022!
        Me.lbl_Acanth_Referred.MultiLine = False
        Me.lbl_Acanth_Referred.Name = "lbl_Acanth_Referred"
        Me.lbl_Acanth_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Acanth_Referred.Text = "(referral sent)"
        Me.lbl_Acanth_Referred.Top = 5.818!
        Me.lbl_Acanth_Referred.Width = 1.291001!
        '
        'lbl_Acanth_DateLbl
        '
        Me.lbl_Acanth_DateLbl.DataField = ""
        Me.lbl_Acanth_DateLbl.Height = 0.1875!
        Me.lbl_Acanth_DateLbl.HyperLink = Nothing
        Me.lbl_Acanth_DateLbl.Left = 1.085!
        Me.lbl_Acanth_DateLbl.MultiLine = False
        Me.lbl_Acanth_DateLbl.Name = "lbl_Acanth_DateLbl"
        Me.lbl_Acanth_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Acanth_DateLbl.Text = "Date:"
        Me.lbl_Acanth_DateLbl.Top = 6.1!
        Me.lbl_Acanth_DateLbl.Width = 0.437!
        '
        'lbl_Acanth_Date
        '
        Me.lbl_Acanth_Date.DataField = ""
        Me.lbl_Acanth_Date.Height = 0.1875!
        Me.lbl_Acanth_Date.HyperLink = Nothing
        Me.lbl_Acanth_Date.Left = 1.522!
        Me.lbl_Acanth_Date.MultiLine = False
        Me.lbl_Acanth_Date.Name = "lbl_Acanth_Date"
        Me.lbl_Acanth_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Acanth_Date.Text = Nothing
        Me.lbl_Acanth_Date.Top = 6.1!
        Me.lbl_Acanth_Date.Width = 1.0!
        '
        'lbl_Acanth_Measure
        '
        Me.lbl_Acanth_Measure.DataField = ""
        Me.lbl_Acanth_Measure.Height = 0.1875!
        Me.lbl_Acanth_Measure.HyperLink = Nothing
        Me.lbl_Acanth_Measure.Left = 2.835!
        Me.lbl_Acanth_Measure.Name = "lbl_Acanth_Measure"
        Me.lbl_Acanth_Measure.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Acanth_Measure.Text = Nothing
        Me.lbl_Acanth_Measure.Top = 6.1!
        Me.lbl_Acanth_Measure.Width = 4.500001!
        '
        'lbl_Acanth_NotesLbl
        '
        Me.lbl_Acanth_NotesLbl.DataField = ""
        Me.lbl_Acanth_NotesLbl.Height = 0.1875!
        Me.lbl_Acanth_NotesLbl.HyperLink = Nothing
        Me.lbl_Acanth_NotesLbl.Left = 1.085!
        Me.lbl_Acanth_NotesLbl.MultiLine = False
        Me.lbl_Acanth_NotesLbl.Name = "lbl_Acanth_NotesLbl"
        Me.lbl_Acanth_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Acanth_NotesLbl.Text = "Notes:"
        Me.lbl_Acanth_NotesLbl.Top = 6.3!
        Me.lbl_Acanth_NotesLbl.Width = 0.437!
        '
        'lbl_Dental_Hdr
        '
        Me.lbl_Dental_Hdr.DataField = ""
        Me.lbl_Dental_Hdr.Height = 0.281!
        Me.lbl_Dental_Hdr.HyperLink = Nothing
        Me.lbl_Dental_Hdr.Left = 0.063!
        Me.lbl_Dental_Hdr.MultiLine = False
        Me.lbl_Dental_Hdr.Name = "lbl_Dental_Hdr"
        Me.lbl_Dental_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align" &
    ": bottom; ddo-char-set: 0"
        Me.lbl_Dental_Hdr.Text = "Dental"
        Me.lbl_Dental_Hdr.Top = 6.575!
        Me.lbl_Dental_Hdr.Width = 1.375!
        '
        'lbl_Dental_Concern
        '
        Me.lbl_Dental_Concern.DataField = ""
        Me.lbl_Dental_Concern.Height = 0.1875!
        Me.lbl_Dental_Concern.HyperLink = Nothing
        Me.lbl_Dental_Concern.Left = 1.522!
        Me.lbl_Dental_Concern.MultiLine = False
        Me.lbl_Dental_Concern.Name = "lbl_Dental_Concern"
        Me.lbl_Dental_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-c" &
    "har-set: 0"
        Me.lbl_Dental_Concern.Text = "Concern"
        Me.lbl_Dental_Concern.Top = 6.669!
        Me.lbl_Dental_Concern.Width = 4.354001!
        '
        'lbl_Dental_Referred
        '
        Me.lbl_Dental_Referred.DataField = ""
        Me.lbl_Dental_Referred.Height = 0.188!
        Me.lbl_Dental_Referred.HyperLink = Nothing
        Me.lbl_Dental_Referred.Left = 6.022!
        Me.lbl_Dental_Referred.MultiLine = False
        Me.lbl_Dental_Referred.Name = "lbl_Dental_Referred"
        Me.lbl_Dental_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Dental_Referred.Text = "(referral sent)"
        Me.lbl_Dental_Referred.Top = 6.668!
        Me.lbl_Dental_Referred.Width = 1.291!
        '
        'lbl_Dental_DateLbl
        '
        Me.lbl_Dental_DateLbl.DataField = ""
        Me.lbl_Dental_DateLbl.Height = 0.1875!
        Me.lbl_Dental_DateLbl.HyperLink = Nothing
        Me.lbl_Dental_DateLbl.Left = 1.085!
        Me.lbl_Dental_DateLbl.MultiLine = False
        Me.lbl_Dental_DateLbl.Name = "lbl_Dental_DateLbl"
        Me.lbl_Dental_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Dental_DateLbl.Text = "Date:"
        Me.lbl_Dental_DateLbl.Top = 6.95!
        Me.lbl_Dental_DateLbl.Width = 0.437!
        '
        'lbl_Dental_Date
        '
        Me.lbl_Dental_Date.DataField = ""
        Me.lbl_Dental_Date.Height = 0.1875!
        Me.lbl_Dental_Date.HyperLink = Nothing
        Me.lbl_Dental_Date.Left = 1.522!
        Me.lbl_Dental_Date.MultiLine = False
        Me.lbl_Dental_Date.Name = "lbl_Dental_Date"
        Me.lbl_Dental_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Dental_Date.Text = Nothing
        Me.lbl_Dental_Date.Top = 6.95!
        Me.lbl_Dental_Date.Width = 1.0!
        '
        'lbl_Dental_NotesLbl
        '
        Me.lbl_Dental_NotesLbl.DataField = ""
        Me.lbl_Dental_NotesLbl.Height = 0.1875!
        Me.lbl_Dental_NotesLbl.HyperLink = Nothing
        Me.lbl_Dental_NotesLbl.Left = 1.085!
        Me.lbl_Dental_NotesLbl.MultiLine = False
        Me.lbl_Dental_NotesLbl.Name = "lbl_Dental_NotesLbl"
        Me.lbl_Dental_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_Dental_NotesLbl.Text = "Notes:"
        Me.lbl_Dental_NotesLbl.Top = 7.137001!
        Me.lbl_Dental_NotesLbl.Width = 0.437!
        '
        'lbl_BP_Concern
        '
        Me.lbl_BP_Concern.DataField = ""
        Me.lbl_BP_Concern.Height = 0.1875!
        Me.lbl_BP_Concern.HyperLink = Nothing
        Me.lbl_BP_Concern.Left = 1.522!
        Me.lbl_BP_Concern.MultiLine = False
        Me.lbl_BP_Concern.Name = "lbl_BP_Concern"
        Me.lbl_BP_Concern.Style = "color: Black; font-size: 9.75pt; font-weight: bold; text-decoration: none; ddo-ch" &
    "ar-set: 0"
        Me.lbl_BP_Concern.Text = "Concern"
        Me.lbl_BP_Concern.Top = 7.518!
        Me.lbl_BP_Concern.Width = 4.354001!
        '
        'lbl_BP_Referred
        '
        Me.lbl_BP_Referred.DataField = ""
        Me.lbl_BP_Referred.Height = 0.1875!
        Me.lbl_BP_Referred.HyperLink = Nothing
        Me.lbl_BP_Referred.Left = 6.022!
        Me.lbl_BP_Referred.MultiLine = False
        Me.lbl_BP_Referred.Name = "lbl_BP_Referred"
        Me.lbl_BP_Referred.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_BP_Referred.Text = "(referral sent)"
        Me.lbl_BP_Referred.Top = 7.518!
        Me.lbl_BP_Referred.Width = 1.291001!
        '
        'lbl_BP_DateLbl
        '
        Me.lbl_BP_DateLbl.DataField = ""
        Me.lbl_BP_DateLbl.Height = 0.1875!
        Me.lbl_BP_DateLbl.HyperLink = Nothing
        Me.lbl_BP_DateLbl.Left = 1.064!
        Me.lbl_BP_DateLbl.MultiLine = False
        Me.lbl_BP_DateLbl.Name = "lbl_BP_DateLbl"
        Me.lbl_BP_DateLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_BP_DateLbl.Text = "Date:"
        Me.lbl_BP_DateLbl.Top = 7.8!
        Me.lbl_BP_DateLbl.Width = 0.437!
        '
        'lbl_BP_Date
        '
        Me.lbl_BP_Date.DataField = ""
        Me.lbl_BP_Date.Height = 0.1875!
        Me.lbl_BP_Date.HyperLink = Nothing
        Me.lbl_BP_Date.Left = 1.501!
        Me.lbl_BP_Date.MultiLine = False
        Me.lbl_BP_Date.Name = "lbl_BP_Date"
        Me.lbl_BP_Date.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_BP_Date.Text = Nothing
        Me.lbl_BP_Date.Top = 7.8!
        Me.lbl_BP_Date.Width = 1.0!
        '
        'lbl_BP_Measure
        '
        Me.lbl_BP_Measure.DataField = ""
        Me.lbl_BP_Measure.Height = 0.1875!
        Me.lbl_BP_Measure.HyperLink = Nothing
        Me.lbl_BP_Measure.Left = 2.835!
        Me.lbl_BP_Measure.Name = "lbl_BP_Measure"
        Me.lbl_BP_Measure.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_BP_Measure.Text = Nothing
        Me.lbl_BP_Measure.Top = 7.8!
        Me.lbl_BP_Measure.Width = 4.500001!
        '
        'lbl_BP_NotesLbl
        '
        Me.lbl_BP_NotesLbl.DataField = ""
        Me.lbl_BP_NotesLbl.Height = 0.1875!
        Me.lbl_BP_NotesLbl.HyperLink = Nothing
        Me.lbl_BP_NotesLbl.Left = 1.064!
        Me.lbl_BP_NotesLbl.MultiLine = False
        Me.lbl_BP_NotesLbl.Name = "lbl_BP_NotesLbl"
        Me.lbl_BP_NotesLbl.Style = "color: Black; font-size: 9.75pt; font-weight: normal; text-decoration: none; ddo" &
    "-char-set: 0"
        Me.lbl_BP_NotesLbl.Text = "Notes:"
        Me.lbl_BP_NotesLbl.Top = 8.012!
        Me.lbl_BP_NotesLbl.Width = 0.437!
        '
        'lbl_BP_Hdr
        '
        Me.lbl_BP_Hdr.DataField = ""
        Me.lbl_BP_Hdr.Height = 0.281!
        Me.lbl_BP_Hdr.HyperLink = Nothing
        Me.lbl_BP_Hdr.Left = 0.063!
        Me.lbl_BP_Hdr.MultiLine = False
        Me.lbl_BP_Hdr.Name = "lbl_BP_Hdr"
        Me.lbl_BP_Hdr.Style = "color: Black; font-size: 12pt; font-weight: bold; text-align: left; vertical-align" &
    ": bottom; ddo-char-set: 0"
        Me.lbl_BP_Hdr.Text = "Blood Pressure"
        Me.lbl_BP_Hdr.Top = 7.425!
        Me.lbl_BP_Hdr.Width = 1.375!
        '
        'lbl_Spinal_Measure
        '
        Me.lbl_Spinal_Measure.DataField = ""
        Me.lbl_Spinal_Measure.DistinctField = ""
        Me.lbl_Spinal_Measure.Height = 0.2!
        Me.lbl_Spinal_Measure.Left = 2.835!
        Me.lbl_Spinal_Measure.Name = "lbl_Spinal_Measure"
        Me.lbl_Spinal_Measure.Style = "color: Black; vertical-align: bottom"
        Me.lbl_Spinal_Measure.SummaryGroup = ""
        Me.lbl_Spinal_Measure.Text = Nothing
        Me.lbl_Spinal_Measure.Top = 5.237!
        Me.lbl_Spinal_Measure.Width = 4.375!
        '
        'lbl_Spinal_Notes
        '
        Me.lbl_Spinal_Notes.DataField = ""
        Me.lbl_Spinal_Notes.DistinctField = ""
        Me.lbl_Spinal_Notes.Height = 0.2!
        Me.lbl_Spinal_Notes.Left = 1.522!
        Me.lbl_Spinal_Notes.Name = "lbl_Spinal_Notes"
        Me.lbl_Spinal_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_Spinal_Notes.SummaryGroup = ""
        Me.lbl_Spinal_Notes.Text = Nothing
        Me.lbl_Spinal_Notes.Top = 5.45!
        Me.lbl_Spinal_Notes.Width = 5.813001!
        '
        'lbl_VisN_Notes
        '
        Me.lbl_VisN_Notes.DataField = ""
        Me.lbl_VisN_Notes.DistinctField = ""
        Me.lbl_VisN_Notes.Height = 0.2!
        Me.lbl_VisN_Notes.Left = 1.522!
        Me.lbl_VisN_Notes.Name = "lbl_VisN_Notes"
        Me.lbl_VisN_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_VisN_Notes.SummaryGroup = ""
        Me.lbl_VisN_Notes.Text = Nothing
        Me.lbl_VisN_Notes.Top = 1.2!
        Me.lbl_VisN_Notes.Width = 5.813001!
        '
        'lbl_VisF_Notes
        '
        Me.lbl_VisF_Notes.DataField = ""
        Me.lbl_VisF_Notes.DistinctField = ""
        Me.lbl_VisF_Notes.Height = 0.2!
        Me.lbl_VisF_Notes.Left = 1.522!
        Me.lbl_VisF_Notes.Name = "lbl_VisF_Notes"
        Me.lbl_VisF_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_VisF_Notes.SummaryGroup = ""
        Me.lbl_VisF_Notes.Text = Nothing
        Me.lbl_VisF_Notes.Top = 2.026!
        Me.lbl_VisF_Notes.Width = 5.813001!
        '
        'lbl_VisC_Notes
        '
        Me.lbl_VisC_Notes.DataField = ""
        Me.lbl_VisC_Notes.DistinctField = ""
        Me.lbl_VisC_Notes.Height = 0.2!
        Me.lbl_VisC_Notes.Left = 1.522!
        Me.lbl_VisC_Notes.Name = "lbl_VisC_Notes"
        Me.lbl_VisC_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_VisC_Notes.SummaryGroup = ""
        Me.lbl_VisC_Notes.Tag = ""
        Me.lbl_VisC_Notes.Text = Nothing
        Me.lbl_VisC_Notes.Top = 2.887!
        Me.lbl_VisC_Notes.Width = 5.813001!
        '
        'lbl_Hear_Notes
        '
        Me.lbl_Hear_Notes.DataField = ""
        Me.lbl_Hear_Notes.DistinctField = ""
        Me.lbl_Hear_Notes.Height = 0.2!
        Me.lbl_Hear_Notes.Left = 1.521!
        Me.lbl_Hear_Notes.Name = "lbl_Hear_Notes"
        Me.lbl_Hear_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_Hear_Notes.SummaryGroup = ""
        Me.lbl_Hear_Notes.Tag = ""
        Me.lbl_Hear_Notes.Text = Nothing
        Me.lbl_Hear_Notes.Top = 3.75!
        Me.lbl_Hear_Notes.Width = 5.813001!
        '
        'lbl_HtWt_Notes
        '
        Me.lbl_HtWt_Notes.DataField = ""
        Me.lbl_HtWt_Notes.DistinctField = ""
        Me.lbl_HtWt_Notes.Height = 0.2!
        Me.lbl_HtWt_Notes.Left = 1.521!
        Me.lbl_HtWt_Notes.Name = "lbl_HtWt_Notes"
        Me.lbl_HtWt_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_HtWt_Notes.SummaryGroup = ""
        Me.lbl_HtWt_Notes.Tag = ""
        Me.lbl_HtWt_Notes.Text = Nothing
        Me.lbl_HtWt_Notes.Top = 4.587!
        Me.lbl_HtWt_Notes.Width = 5.813001!
        '
        'lbl_Acanth_Notes
        '
        Me.lbl_Acanth_Notes.DataField = ""
        Me.lbl_Acanth_Notes.DistinctField = ""
        Me.lbl_Acanth_Notes.Height = 0.2!
        Me.lbl_Acanth_Notes.Left = 1.522!
        Me.lbl_Acanth_Notes.Name = "lbl_Acanth_Notes"
        Me.lbl_Acanth_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_Acanth_Notes.SummaryGroup = ""
        Me.lbl_Acanth_Notes.Tag = ""
        Me.lbl_Acanth_Notes.Text = Nothing
        Me.lbl_Acanth_Notes.Top = 6.3!
        Me.lbl_Acanth_Notes.Width = 5.813001!
        '
        'lbl_Dental_Notes
        '
        Me.lbl_Dental_Notes.DataField = ""
        Me.lbl_Dental_Notes.DistinctField = ""
        Me.lbl_Dental_Notes.Height = 0.2!
        Me.lbl_Dental_Notes.Left = 1.5!
        Me.lbl_Dental_Notes.Name = "lbl_Dental_Notes"
        Me.lbl_Dental_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_Dental_Notes.SummaryGroup = ""
        Me.lbl_Dental_Notes.Tag = ""
        Me.lbl_Dental_Notes.Text = Nothing
        Me.lbl_Dental_Notes.Top = 7.125!
        Me.lbl_Dental_Notes.Width = 5.813001!
        '
        'lbl_BP_Notes
        '
        Me.lbl_BP_Notes.DataField = ""
        Me.lbl_BP_Notes.DistinctField = ""
        Me.lbl_BP_Notes.Height = 0.2!
        Me.lbl_BP_Notes.Left = 1.5!
        Me.lbl_BP_Notes.Name = "lbl_BP_Notes"
        Me.lbl_BP_Notes.Style = "color: Black; vertical-align: bottom"
        Me.lbl_BP_Notes.SummaryGroup = ""
        Me.lbl_BP_Notes.Tag = ""
        Me.lbl_BP_Notes.Text = Nothing
        Me.lbl_BP_Notes.Top = 8.0!
        Me.lbl_BP_Notes.Width = 5.813001!
        '
        'lbl_Dental_Measure
        '
        Me.lbl_Dental_Measure.DataField = ""
        Me.lbl_Dental_Measure.DistinctField = ""
        Me.lbl_Dental_Measure.Height = 0.2!
        Me.lbl_Dental_Measure.Left = 2.835!
        Me.lbl_Dental_Measure.Name = "lbl_Dental_Measure"
        Me.lbl_Dental_Measure.Style = "color: Black"
        Me.lbl_Dental_Measure.SummaryGroup = ""
        Me.lbl_Dental_Measure.Tag = ""
        Me.lbl_Dental_Measure.Text = Nothing
        Me.lbl_Dental_Measure.Top = 6.937!
        Me.lbl_Dental_Measure.Width = 4.5!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.3541667!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScreeningsEval
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.75!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.75!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.457334!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
            "nt-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisN_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisN_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisN_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisN_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisN_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisN_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisN_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisF_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisF_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisF_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisF_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisF_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisF_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisF_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisC_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisC_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisC_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisC_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisC_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisC_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisC_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hear_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hear_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hear_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hear_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hear_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hear_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hear_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_HtWt_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_HtWt_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_HtWt_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_HtWt_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_HtWt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_HtWt_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_HtWt_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Spinal_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Spinal_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Spinal_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Spinal_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Spinal_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Spinal_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Acanth_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Acanth_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Acanth_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Acanth_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Acanth_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Acanth_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Acanth_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dental_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dental_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dental_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dental_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dental_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dental_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP_Concern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP_DateLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP_NotesLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP_Hdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Spinal_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Spinal_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisN_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisF_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_VisC_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hear_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_HtWt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Acanth_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dental_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_BP_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dental_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
