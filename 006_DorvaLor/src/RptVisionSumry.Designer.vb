<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptVisionSumry
  Inherits NABaseRpt

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso ARcomponents IsNot Nothing Then
      ARcomponents.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'NOTE: The following procedure is required by the ActiveReports Designer
  'It can be modified using the ActiveReports Designer.
  'Do not modify it using the code editor.
  Private ARcomponents As System.ComponentModel.IContainer
  Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
  Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
  Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptVisionSumry))
    Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr10 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.lbl_Hdr11 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail
    Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_NumScreened = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_Glasses = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_Failed = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_Referred = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_Transferred = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_NoProblem = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_Treatment = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_NotExamined = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.txt_NotScreened = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.Lin_Vert = New GrapeCity.ActiveReports.SectionReportModel.Line
    Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Me.NotExamined_dev = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.Treatment_dev = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.NoProblem_dev = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.Transferred_dev = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.Referred_dev = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.Failed_dev = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.Glasses_dev = New GrapeCity.ActiveReports.SectionReportModel.TextBox
    Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label
    Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label
    CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_NumScreened, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Glasses, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Failed, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Transferred, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_NoProblem, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Treatment, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_NotExamined, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_NotScreened, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NotExamined_dev, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Treatment_dev, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NoProblem_dev, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Transferred_dev, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Referred_dev, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Failed_dev, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Glasses_dev, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    '
    'PageHeader
    '
    Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr8, Me.lbl_Hdr9, Me.lbl_Hdr10, Me.lbl_Hdr7, Me.lbl_Hdr11, Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.Label7})
    Me.PageHeader.Height = 1.752!
    Me.PageHeader.Name = "PageHeader"
    '
    'lbl_Hdr1
    '
    Me.lbl_Hdr1.Height = 0.375!
    Me.lbl_Hdr1.HyperLink = Nothing
    Me.lbl_Hdr1.Left = 0.06200001!
    Me.lbl_Hdr1.Name = "lbl_Hdr1"
    Me.lbl_Hdr1.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr1.Text = "Grade"
    Me.lbl_Hdr1.Top = 1.375!
    Me.lbl_Hdr1.Width = 0.5625!
    '
    'lbl_Hdr2
    '
    Me.lbl_Hdr2.Height = 0.8750001!
    Me.lbl_Hdr2.HyperLink = Nothing
    Me.lbl_Hdr2.Left = 0.7500001!
    Me.lbl_Hdr2.Name = "lbl_Hdr2"
    Me.lbl_Hdr2.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr2.Text = "Total Number Screened (A0)"
    Me.lbl_Hdr2.Top = 0.8750001!
    Me.lbl_Hdr2.Width = 0.6250001!
    '
    'lbl_Hdr3
    '
    Me.lbl_Hdr3.Height = 0.8750001!
    Me.lbl_Hdr3.HyperLink = Nothing
    Me.lbl_Hdr3.Left = 2.074!
    Me.lbl_Hdr3.Name = "lbl_Hdr3"
    Me.lbl_Hdr3.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr3.Text = "Screen w/ ASD (A2)"
    Me.lbl_Hdr3.Top = 0.877!
    Me.lbl_Hdr3.Width = 0.4879999!
    '
    'lbl_Hdr4
    '
    Me.lbl_Hdr4.Height = 0.8740001!
    Me.lbl_Hdr4.HyperLink = Nothing
    Me.lbl_Hdr4.Left = 3.198!
    Me.lbl_Hdr4.Name = "lbl_Hdr4"
    Me.lbl_Hdr4.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr4.Text = "# Failed w/ ASD (B1)"
    Me.lbl_Hdr4.Top = 0.8750001!
    Me.lbl_Hdr4.Width = 0.437!
    '
    'lbl_Hdr5
    '
    Me.lbl_Hdr5.Height = 0.8750001!
    Me.lbl_Hdr5.HyperLink = Nothing
    Me.lbl_Hdr5.Left = 4.322!
    Me.lbl_Hdr5.Name = "lbl_Hdr5"
    Me.lbl_Hdr5.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr5.Text = "# Refer w/ ASD (C1)"
    Me.lbl_Hdr5.Top = 0.877!
    Me.lbl_Hdr5.Width = 0.4370003!
    '
    'lbl_Hdr6
    '
    Me.lbl_Hdr6.Height = 0.8750001!
    Me.lbl_Hdr6.HyperLink = Nothing
    Me.lbl_Hdr6.Left = 5.437!
    Me.lbl_Hdr6.Name = "lbl_Hdr6"
    Me.lbl_Hdr6.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr6.Text = "# Trans- ferred w/ASD (D1)"
    Me.lbl_Hdr6.Top = 0.8750001!
    Me.lbl_Hdr6.Width = 0.5!
    '
    'lbl_Hdr8
    '
    Me.lbl_Hdr8.Height = 0.6885!
    Me.lbl_Hdr8.HyperLink = Nothing
    Me.lbl_Hdr8.Left = 6.562!
    Me.lbl_Hdr8.Name = "lbl_Hdr8"
    Me.lbl_Hdr8.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr8.Text = "No Problm w/ASD (E1)"
    Me.lbl_Hdr8.Top = 1.063!
    Me.lbl_Hdr8.Width = 0.5!
    '
    'lbl_Hdr9
    '
    Me.lbl_Hdr9.Height = 0.6885!
    Me.lbl_Hdr9.HyperLink = Nothing
    Me.lbl_Hdr9.Left = 7.688!
    Me.lbl_Hdr9.Name = "lbl_Hdr9"
    Me.lbl_Hdr9.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr9.Text = "Treat- ment w/ ASD (F1)"
    Me.lbl_Hdr9.Top = 1.062!
    Me.lbl_Hdr9.Width = 0.4990001!
    '
    'lbl_Hdr10
    '
    Me.lbl_Hdr10.Height = 0.8750001!
    Me.lbl_Hdr10.HyperLink = Nothing
    Me.lbl_Hdr10.Left = 8.75!
    Me.lbl_Hdr10.Name = "lbl_Hdr10"
    Me.lbl_Hdr10.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr10.Text = "Not Exam- ined w/ASD (G1)"
    Me.lbl_Hdr10.Top = 0.8750001!
    Me.lbl_Hdr10.Width = 0.5!
    '
    'lbl_Hdr7
    '
    Me.lbl_Hdr7.Height = 0.1875!
    Me.lbl_Hdr7.HyperLink = Nothing
    Me.lbl_Hdr7.Left = 6.0!
    Me.lbl_Hdr7.Name = "lbl_Hdr7"
    Me.lbl_Hdr7.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr7.Text = "Professional Exam"
    Me.lbl_Hdr7.Top = 0.8750001!
    Me.lbl_Hdr7.Width = 2.187!
    '
    'lbl_Hdr11
    '
    Me.lbl_Hdr11.Height = 0.375!
    Me.lbl_Hdr11.HyperLink = Nothing
    Me.lbl_Hdr11.Left = 9.312!
    Me.lbl_Hdr11.Name = "lbl_Hdr11"
    Me.lbl_Hdr11.Style = "text-align: center; vertical-align: bottom"
    Me.lbl_Hdr11.Text = "Not Screened"
    Me.lbl_Hdr11.Top = 1.323!
    Me.lbl_Hdr11.Width = 0.6245003!
    '
    'Detail
    '
    Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_NumScreened, Me.txt_Glasses, Me.txt_Failed, Me.txt_Referred, Me.txt_Transferred, Me.txt_NoProblem, Me.txt_Treatment, Me.txt_NotExamined, Me.txt_NotScreened, Me.Lin_Vert, Me.NotExamined_dev, Me.Treatment_dev, Me.NoProblem_dev, Me.Transferred_dev, Me.Referred_dev, Me.Failed_dev, Me.Glasses_dev})
    Me.Detail.Height = 0.325!
    Me.Detail.Name = "Detail"
    '
    'txt_Grade
    '
    Me.txt_Grade.CanGrow = False
    Me.txt_Grade.Height = 0.1875!
    Me.txt_Grade.Left = 0.0!
    Me.txt_Grade.MultiLine = False
    Me.txt_Grade.Name = "txt_Grade"
    Me.txt_Grade.Style = "text-align: right"
    Me.txt_Grade.Text = Nothing
    Me.txt_Grade.Top = 0.0625!
    Me.txt_Grade.Width = 0.625!
    '
    'txt_NumScreened
    '
    Me.txt_NumScreened.CanGrow = False
    Me.txt_NumScreened.Height = 0.1875!
    Me.txt_NumScreened.Left = 0.698!
    Me.txt_NumScreened.MultiLine = False
    Me.txt_NumScreened.Name = "txt_NumScreened"
    Me.txt_NumScreened.Style = "text-align: right"
    Me.txt_NumScreened.Text = Nothing
    Me.txt_NumScreened.Top = 0.062!
    Me.txt_NumScreened.Width = 0.6770002!
    '
    'txt_Glasses
    '
    Me.txt_Glasses.CanGrow = False
    Me.txt_Glasses.Height = 0.188!
    Me.txt_Glasses.Left = 1.5!
    Me.txt_Glasses.MultiLine = False
    Me.txt_Glasses.Name = "txt_Glasses"
    Me.txt_Glasses.Style = "text-align: right"
    Me.txt_Glasses.Text = Nothing
    Me.txt_Glasses.Top = 0.062!
    Me.txt_Glasses.Width = 0.5!
    '
    'txt_Failed
    '
    Me.txt_Failed.CanGrow = False
    Me.txt_Failed.Height = 0.188!
    Me.txt_Failed.Left = 2.645!
    Me.txt_Failed.MultiLine = False
    Me.txt_Failed.Name = "txt_Failed"
    Me.txt_Failed.Style = "text-align: right"
    Me.txt_Failed.Text = Nothing
    Me.txt_Failed.Top = 0.062!
    Me.txt_Failed.Width = 0.5!
    '
    'txt_Referred
    '
    Me.txt_Referred.CanGrow = False
    Me.txt_Referred.Height = 0.188!
    Me.txt_Referred.Left = 3.75!
    Me.txt_Referred.MultiLine = False
    Me.txt_Referred.Name = "txt_Referred"
    Me.txt_Referred.Style = "text-align: right"
    Me.txt_Referred.Text = Nothing
    Me.txt_Referred.Top = 0.062!
    Me.txt_Referred.Width = 0.5!
    '
    'txt_Transferred
    '
    Me.txt_Transferred.CanGrow = False
    Me.txt_Transferred.Height = 0.188!
    Me.txt_Transferred.Left = 4.885!
    Me.txt_Transferred.MultiLine = False
    Me.txt_Transferred.Name = "txt_Transferred"
    Me.txt_Transferred.Style = "text-align: right"
    Me.txt_Transferred.Text = Nothing
    Me.txt_Transferred.Top = 0.062!
    Me.txt_Transferred.Width = 0.5!
    '
    'txt_NoProblem
    '
    Me.txt_NoProblem.CanGrow = False
    Me.txt_NoProblem.Height = 0.188!
    Me.txt_NoProblem.Left = 6.0!
    Me.txt_NoProblem.MultiLine = False
    Me.txt_NoProblem.Name = "txt_NoProblem"
    Me.txt_NoProblem.Style = "text-align: right"
    Me.txt_NoProblem.Text = Nothing
    Me.txt_NoProblem.Top = 0.062!
    Me.txt_NoProblem.Width = 0.5!
    '
    'txt_Treatment
    '
    Me.txt_Treatment.CanGrow = False
    Me.txt_Treatment.Height = 0.188!
    Me.txt_Treatment.Left = 7.124001!
    Me.txt_Treatment.MultiLine = False
    Me.txt_Treatment.Name = "txt_Treatment"
    Me.txt_Treatment.Style = "text-align: right"
    Me.txt_Treatment.Text = Nothing
    Me.txt_Treatment.Top = 0.062!
    Me.txt_Treatment.Width = 0.5!
    '
    'txt_NotExamined
    '
    Me.txt_NotExamined.CanGrow = False
    Me.txt_NotExamined.Height = 0.188!
    Me.txt_NotExamined.Left = 8.25!
    Me.txt_NotExamined.MultiLine = False
    Me.txt_NotExamined.Name = "txt_NotExamined"
    Me.txt_NotExamined.Style = "text-align: right"
    Me.txt_NotExamined.Text = Nothing
    Me.txt_NotExamined.Top = 0.062!
    Me.txt_NotExamined.Width = 0.4370003!
    '
    'txt_NotScreened
    '
    Me.txt_NotScreened.CanGrow = False
    Me.txt_NotScreened.Height = 0.1875!
    Me.txt_NotScreened.Left = 9.312!
    Me.txt_NotScreened.MultiLine = False
    Me.txt_NotScreened.Name = "txt_NotScreened"
    Me.txt_NotScreened.Style = "text-align: right"
    Me.txt_NotScreened.Text = Nothing
    Me.txt_NotScreened.Top = 0.062!
    Me.txt_NotScreened.Width = 0.625!
    '
    'Lin_Vert
    '
    Me.Lin_Vert.Height = 0.3125!
    Me.Lin_Vert.Left = 9.25!
    Me.Lin_Vert.LineWeight = 1.0!
    Me.Lin_Vert.Name = "Lin_Vert"
    Me.Lin_Vert.Top = 0.0!
    Me.Lin_Vert.Width = 0.0!
    Me.Lin_Vert.X1 = 9.25!
    Me.Lin_Vert.X2 = 9.25!
    Me.Lin_Vert.Y1 = 0.0!
    Me.Lin_Vert.Y2 = 0.3125!
    '
    'PageFooter
    '
    Me.PageFooter.Name = "PageFooter"
    '
    'NotExamined_dev
    '
    Me.NotExamined_dev.CanGrow = False
    Me.NotExamined_dev.Height = 0.188!
    Me.NotExamined_dev.Left = 8.75!
    Me.NotExamined_dev.MultiLine = False
    Me.NotExamined_dev.Name = "NotExamined_dev"
    Me.NotExamined_dev.Style = "text-align: right"
    Me.NotExamined_dev.Text = Nothing
    Me.NotExamined_dev.Top = 0.062!
    Me.NotExamined_dev.Width = 0.437!
    '
    'Treatment_dev
    '
    Me.Treatment_dev.CanGrow = False
    Me.Treatment_dev.Height = 0.188!
    Me.Treatment_dev.Left = 7.688!
    Me.Treatment_dev.MultiLine = False
    Me.Treatment_dev.Name = "Treatment_dev"
    Me.Treatment_dev.Style = "text-align: right"
    Me.Treatment_dev.Text = Nothing
    Me.Treatment_dev.Top = 0.062!
    Me.Treatment_dev.Width = 0.4370003!
    '
    'NoProblem_dev
    '
    Me.NoProblem_dev.CanGrow = False
    Me.NoProblem_dev.Height = 0.188!
    Me.NoProblem_dev.Left = 6.562!
    Me.NoProblem_dev.MultiLine = False
    Me.NoProblem_dev.Name = "NoProblem_dev"
    Me.NoProblem_dev.Style = "text-align: right"
    Me.NoProblem_dev.Text = Nothing
    Me.NoProblem_dev.Top = 0.062!
    Me.NoProblem_dev.Width = 0.437!
    '
    'Transferred_dev
    '
    Me.Transferred_dev.CanGrow = False
    Me.Transferred_dev.Height = 0.188!
    Me.Transferred_dev.Left = 5.437!
    Me.Transferred_dev.MultiLine = False
    Me.Transferred_dev.Name = "Transferred_dev"
    Me.Transferred_dev.Style = "text-align: right"
    Me.Transferred_dev.Text = Nothing
    Me.Transferred_dev.Top = 0.062!
    Me.Transferred_dev.Width = 0.437!
    '
    'Referred_dev
    '
    Me.Referred_dev.CanGrow = False
    Me.Referred_dev.Height = 0.188!
    Me.Referred_dev.Left = 4.322!
    Me.Referred_dev.MultiLine = False
    Me.Referred_dev.Name = "Referred_dev"
    Me.Referred_dev.Style = "text-align: right"
    Me.Referred_dev.Text = Nothing
    Me.Referred_dev.Top = 0.062!
    Me.Referred_dev.Width = 0.437!
    '
    'Failed_dev
    '
    Me.Failed_dev.CanGrow = False
    Me.Failed_dev.Height = 0.188!
    Me.Failed_dev.Left = 3.198!
    Me.Failed_dev.MultiLine = False
    Me.Failed_dev.Name = "Failed_dev"
    Me.Failed_dev.Style = "text-align: right"
    Me.Failed_dev.Text = Nothing
    Me.Failed_dev.Top = 0.062!
    Me.Failed_dev.Width = 0.437!
    '
    'Glasses_dev
    '
    Me.Glasses_dev.CanGrow = False
    Me.Glasses_dev.Height = 0.188!
    Me.Glasses_dev.Left = 2.074!
    Me.Glasses_dev.MultiLine = False
    Me.Glasses_dev.Name = "Glasses_dev"
    Me.Glasses_dev.Style = "text-align: right"
    Me.Glasses_dev.Text = Nothing
    Me.Glasses_dev.Top = 0.062!
    Me.Glasses_dev.Width = 0.4369998!
    '
    'Label1
    '
    Me.Label1.Height = 0.875!
    Me.Label1.HyperLink = Nothing
    Me.Label1.Left = 8.25!
    Me.Label1.Name = "Label1"
    Me.Label1.Style = "text-align: center; vertical-align: bottom"
    Me.Label1.Text = "Not Exam- ined (G0)"
    Me.Label1.Top = 0.877!
    Me.Label1.Width = 0.4370003!
    '
    'Label2
    '
    Me.Label2.Height = 0.6885001!
    Me.Label2.HyperLink = Nothing
    Me.Label2.Left = 7.125!
    Me.Label2.Name = "Label2"
    Me.Label2.Style = "text-align: center; vertical-align: bottom"
    Me.Label2.Text = "Treat- ment (F0)"
    Me.Label2.Top = 1.062!
    Me.Label2.Width = 0.4999995!
    '
    'Label3
    '
    Me.Label3.Height = 0.6885001!
    Me.Label3.HyperLink = Nothing
    Me.Label3.Left = 6.0!
    Me.Label3.Name = "Label3"
    Me.Label3.Style = "text-align: center; vertical-align: bottom"
    Me.Label3.Text = "No Problm (E0)"
    Me.Label3.Top = 1.062!
    Me.Label3.Width = 0.5!
    '
    'Label4
    '
    Me.Label4.Height = 0.875!
    Me.Label4.HyperLink = Nothing
    Me.Label4.Left = 4.885!
    Me.Label4.Name = "Label4"
    Me.Label4.Style = "text-align: center; vertical-align: bottom"
    Me.Label4.Text = "# Trans- ferred (D0)"
    Me.Label4.Top = 0.874!
    Me.Label4.Width = 0.5!
    '
    'Label5
    '
    Me.Label5.Height = 0.875!
    Me.Label5.HyperLink = Nothing
    Me.Label5.Left = 3.75!
    Me.Label5.Name = "Label5"
    Me.Label5.Style = "text-align: center; vertical-align: bottom"
    Me.Label5.Text = "# Refer (C0)"
    Me.Label5.Top = 0.8750001!
    Me.Label5.Width = 0.4999998!
    '
    'Label6
    '
    Me.Label6.Height = 0.874!
    Me.Label6.HyperLink = Nothing
    Me.Label6.Left = 2.645!
    Me.Label6.Name = "Label6"
    Me.Label6.Style = "text-align: center; vertical-align: bottom"
    Me.Label6.Text = "# Failed (B0)"
    Me.Label6.Top = 0.874!
    Me.Label6.Width = 0.5!
    '
    'Label7
    '
    Me.Label7.Height = 0.875!
    Me.Label7.HyperLink = Nothing
    Me.Label7.Left = 1.5!
    Me.Label7.Name = "Label7"
    Me.Label7.Style = "text-align: center; vertical-align: bottom"
    Me.Label7.Text = "Screen w/ Correc- tion (A1)"
    Me.Label7.Top = 0.873!
    Me.Label7.Width = 0.5000001!
    '
    'RptVisionSumry
    '
    Me.MasterReport = False
    Me.PageSettings.Margins.Bottom = 0.5!
    Me.PageSettings.Margins.Top = 0.5!
    Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
    Me.PageSettings.PaperHeight = 11.0!
    Me.PageSettings.PaperWidth = 8.5!
    Me.PrintWidth = 9.99!
    Me.ScriptLanguage = "VB.NET"
    Me.Sections.Add(Me.PageHeader)
    Me.Sections.Add(Me.Detail)
    Me.Sections.Add(Me.PageFooter)
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" & _
                "nt-size: 10pt; color: Black; text-align: left; vertical-align: top; ddo-char-set" & _
                ": 1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-size: 16pt; font-style: normal; font-weight: bold", "Heading1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-style: italic; font-weight: bo" & _
                "ld", "Heading2", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-size: 13pt; font-style: normal; font-weight: bold", "Heading3", "Normal"))
    CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_NumScreened, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Glasses, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Failed, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Transferred, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_NoProblem, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Treatment, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_NotExamined, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_NotScreened, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NotExamined_dev, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Treatment_dev, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NoProblem_dev, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Transferred_dev, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Referred_dev, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Failed_dev, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Glasses_dev, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

  End Sub
  Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr10 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents lbl_Hdr11 As GrapeCity.ActiveReports.SectionReportModel.Label
  Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_NumScreened As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_Glasses As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_Failed As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_Referred As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_Transferred As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_NoProblem As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_Treatment As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_NotExamined As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_NotScreened As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents Lin_Vert As GrapeCity.ActiveReports.SectionReportModel.Line
  Private WithEvents NotExamined_dev As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Private WithEvents Treatment_dev As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Private WithEvents NoProblem_dev As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Private WithEvents Transferred_dev As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Private WithEvents Referred_dev As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Private WithEvents Failed_dev As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Private WithEvents Glasses_dev As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Private WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
  Private WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
  Private WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
  Private WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
  Private WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
  Private WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
  Private WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
