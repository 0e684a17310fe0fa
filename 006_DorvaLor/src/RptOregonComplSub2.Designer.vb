<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Partial Class RptOregonComplSub2

    'Required by the Active Reports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Active Reports Designer
    'It can be modified using the Active Reports Designer.
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    'NOTE: The following procedure is required by the Active Reports Designer
    'It can be modified using the Active Reports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptOregonComplSub2))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_TtlEnrollment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NotCounted = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_AdjEnrollment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Measles2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_DT = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Relig = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Medical = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Polio = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NoRecord = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_MMR = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_HepB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_HepA = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Grade = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Complete = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Under18mos = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label106 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_DT_2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label109 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Polio_2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label105 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Measles2_2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label111 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Mumps = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label114 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Complete_2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Varicella_2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label113 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label112 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_HepB_2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_HepA_2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Varicella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMed_Mod = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NonMed_HCP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label20 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label21 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Rubella = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line3 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.txt_Hib = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label22 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TtlEnrollment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotCounted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AdjEnrollment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Measles2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Relig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Medical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Polio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MMR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_HepB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_HepA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Complete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Under18mos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label106, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DT_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label109, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Polio_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label105, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Measles2_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label111, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Mumps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label114, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Complete_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Varicella_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label113, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label112, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_HepB_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_HepA_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Varicella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMed_Mod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NonMed_HCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Rubella, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Hib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.CanGrow = False
        Me.Detail.ColumnCount = 2
        Me.Detail.ColumnDirection = GrapeCity.ActiveReports.SectionReportModel.ColumnDirection.AcrossDown
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label2, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.Label7, Me.Label8, Me.Label9, Me.Label10, Me.txt_TtlEnrollment, Me.txt_NotCounted, Me.txt_AdjEnrollment, Me.txt_Measles2, Me.txt_DT, Me.txt_Relig, Me.txt_Medical, Me.txt_Polio, Me.txt_NoRecord, Me.Label11, Me.Label12, Me.Label13, Me.Label14, Me.txt_MMR, Me.txt_HepB, Me.txt_HepA, Me.lbl_Grade, Me.Label1, Me.txt_Complete, Me.Label15, Me.txt_Under18mos, Me.Label17, Me.Label106, Me.txt_DT_2, Me.Label109, Me.txt_Polio_2, Me.Label105, Me.txt_Measles2_2, Me.Label111, Me.txt_Mumps, Me.Label114, Me.txt_Complete_2, Me.txt_Varicella_2, Me.Label113, Me.Label112, Me.txt_HepB_2, Me.txt_HepA_2, Me.txt_Varicella, Me.Label16, Me.txt_NonMed_Mod, Me.Label18, Me.txt_NonMed_HCP, Me.Label20, Me.Label21, Me.txt_Rubella, Me.Line1, Me.Line2, Me.Line3, Me.txt_Hib, Me.Label22})
        Me.Detail.Height = 5.729164!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'lbl_Grade
        '
        Me.lbl_Grade.Height = 0.25!
        Me.lbl_Grade.HyperLink = Nothing
        Me.lbl_Grade.Left = 0.25!
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.lbl_Grade.Text = "Grade: Kindergarten"
        Me.lbl_Grade.Top = 0.0625!
        Me.lbl_Grade.Width = 2.75!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.0625!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "ddo-char-set: 0"
        Me.Label2.Text = "Total enrollment"
        Me.Label2.Top = 0.375!
        Me.Label2.Width = 1.5625!
        '
        'txt_TtlEnrollment
        '
        Me.txt_TtlEnrollment.CanGrow = False
        Me.txt_TtlEnrollment.Height = 0.1875!
        Me.txt_TtlEnrollment.Left = 1.687!
        Me.txt_TtlEnrollment.MultiLine = False
        Me.txt_TtlEnrollment.Name = "txt_TtlEnrollment"
        Me.txt_TtlEnrollment.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_TtlEnrollment.Text = "12,345"
        Me.txt_TtlEnrollment.Top = 0.375!
        Me.txt_TtlEnrollment.Width = 0.75!
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 0.0625!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "ddo-char-set: 0"
        Me.Label3.Text = "Children not counted"
        Me.Label3.Top = 0.5625!
        Me.Label3.Width = 1.5625!
        '
        'txt_NotCounted
        '
        Me.txt_NotCounted.CanGrow = False
        Me.txt_NotCounted.Height = 0.1875!
        Me.txt_NotCounted.Left = 1.6875!
        Me.txt_NotCounted.MultiLine = False
        Me.txt_NotCounted.Name = "txt_NotCounted"
        Me.txt_NotCounted.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_NotCounted.Text = "123"
        Me.txt_NotCounted.Top = 0.5625!
        Me.txt_NotCounted.Width = 0.75!
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 0.0625!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "ddo-char-set: 0"
        Me.Label4.Text = "Children < 19 mos of age"
        Me.Label4.Top = 0.75!
        Me.Label4.Width = 1.6875!
        '
        'txt_Under18mos
        '
        Me.txt_Under18mos.CanGrow = False
        Me.txt_Under18mos.Height = 0.1875!
        Me.txt_Under18mos.Left = 1.8125!
        Me.txt_Under18mos.MultiLine = False
        Me.txt_Under18mos.Name = "txt_Under18mos"
        Me.txt_Under18mos.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Under18mos.Text = "12,222"
        Me.txt_Under18mos.Top = 0.75!
        Me.txt_Under18mos.Width = 0.625!
        '
        'Label15
        '
        Me.Label15.Height = 0.1875!
        Me.Label15.HyperLink = Nothing
        Me.Label15.Left = 0.0625!
        Me.Label15.Name = "Label15"
        Me.Label15.Style = "ddo-char-set: 0"
        Me.Label15.Text = "Adjusted enrollment"
        Me.Label15.Top = 0.9375!
        Me.Label15.Width = 1.5625!
        '
        'txt_AdjEnrollment
        '
        Me.txt_AdjEnrollment.CanGrow = False
        Me.txt_AdjEnrollment.Height = 0.1875!
        Me.txt_AdjEnrollment.Left = 1.6875!
        Me.txt_AdjEnrollment.MultiLine = False
        Me.txt_AdjEnrollment.Name = "txt_AdjEnrollment"
        Me.txt_AdjEnrollment.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_AdjEnrollment.Text = "12,222"
        Me.txt_AdjEnrollment.Top = 0.9375!
        Me.txt_AdjEnrollment.Width = 0.75!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.5!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 1.187!
        Me.Line1.Width = 1.562!
        Me.Line1.X1 = 0.5!
        Me.Line1.X2 = 2.062!
        Me.Line1.Y1 = 1.187!
        Me.Line1.Y2 = 1.187!
        '
        'Label10
        '
        Me.Label10.Height = 0.1875!
        Me.Label10.HyperLink = Nothing
        Me.Label10.Left = 0.062!
        Me.Label10.Name = "Label10"
        Me.Label10.Style = "ddo-char-set: 0"
        Me.Label10.Text = "No record"
        Me.Label10.Top = 1.25!
        Me.Label10.Width = 1.3125!
        '
        'txt_NoRecord
        '
        Me.txt_NoRecord.CanGrow = False
        Me.txt_NoRecord.Height = 0.1875!
        Me.txt_NoRecord.Left = 1.75!
        Me.txt_NoRecord.MultiLine = False
        Me.txt_NoRecord.Name = "txt_NoRecord"
        Me.txt_NoRecord.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_NoRecord.Text = "10"
        Me.txt_NoRecord.Top = 1.25!
        Me.txt_NoRecord.Width = 0.6875!
        '
        'Label8
        '
        Me.Label8.Height = 0.1875!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 0.062!
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "ddo-char-set: 0"
        Me.Label8.Text = "Medical exemptions"
        Me.Label8.Top = 1.437!
        Me.Label8.Width = 1.3125!
        '
        'txt_Medical
        '
        Me.txt_Medical.CanGrow = False
        Me.txt_Medical.Height = 0.1875!
        Me.txt_Medical.Left = 1.75!
        Me.txt_Medical.MultiLine = False
        Me.txt_Medical.Name = "txt_Medical"
        Me.txt_Medical.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Medical.Text = "30"
        Me.txt_Medical.Top = 1.437!
        Me.txt_Medical.Width = 0.6875!
        '
        'Label7
        '
        Me.Label7.Height = 0.1875!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 0.06200027!
        Me.Label7.Name = "Label7"
        Me.Label7.Style = "ddo-char-set: 0"
        Me.Label7.Text = "Nonmedical exemptions"
        Me.Label7.Top = 1.625!
        Me.Label7.Width = 1.688!
        '
        'txt_Relig
        '
        Me.txt_Relig.CanGrow = False
        Me.txt_Relig.Height = 0.1875!
        Me.txt_Relig.Left = 1.75!
        Me.txt_Relig.MultiLine = False
        Me.txt_Relig.Name = "txt_Relig"
        Me.txt_Relig.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Relig.Text = "40"
        Me.txt_Relig.Top = 1.625!
        Me.txt_Relig.Width = 0.6875!
        '
        'Label16
        '
        Me.Label16.Height = 0.1875!
        Me.Label16.HyperLink = Nothing
        Me.Label16.Left = 0.312!
        Me.Label16.Name = "Label16"
        Me.Label16.Style = "ddo-char-set: 0"
        Me.Label16.Text = "Online module"
        Me.Label16.Top = 1.823!
        Me.Label16.Width = 1.3125!
        '
        'txt_NonMed_Mod
        '
        Me.txt_NonMed_Mod.CanGrow = False
        Me.txt_NonMed_Mod.Height = 0.1875!
        Me.txt_NonMed_Mod.Left = 2.0!
        Me.txt_NonMed_Mod.MultiLine = False
        Me.txt_NonMed_Mod.Name = "txt_NonMed_Mod"
        Me.txt_NonMed_Mod.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_NonMed_Mod.Text = "10"
        Me.txt_NonMed_Mod.Top = 1.823!
        Me.txt_NonMed_Mod.Width = 0.6875!
        '
        'Label18
        '
        Me.Label18.Height = 0.1875!
        Me.Label18.HyperLink = Nothing
        Me.Label18.Left = 0.312!
        Me.Label18.Name = "Label18"
        Me.Label18.Style = "ddo-char-set: 0"
        Me.Label18.Text = "Health care practitioner"
        Me.Label18.Top = 2.01!
        Me.Label18.Width = 1.562!
        '
        'txt_NonMed_HCP
        '
        Me.txt_NonMed_HCP.CanGrow = False
        Me.txt_NonMed_HCP.Height = 0.1875!
        Me.txt_NonMed_HCP.Left = 2.0!
        Me.txt_NonMed_HCP.MultiLine = False
        Me.txt_NonMed_HCP.Name = "txt_NonMed_HCP"
        Me.txt_NonMed_HCP.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_NonMed_HCP.Text = "30"
        Me.txt_NonMed_HCP.Top = 2.01!
        Me.txt_NonMed_HCP.Width = 0.6875!
        '
        'Label6
        '
        Me.Label6.Height = 0.187!
        Me.Label6.HyperLink = Nothing
        Me.Label6.Left = 0.062!
        Me.Label6.Name = "Label6"
        Me.Label6.Style = "font-size: 9.75pt; font-weight: normal"
        Me.Label6.Text = "D/T/P"
        Me.Label6.Top = 2.583!
        Me.Label6.Width = 1.125!
        '
        'txt_DT
        '
        Me.txt_DT.CanGrow = False
        Me.txt_DT.Height = 0.1875!
        Me.txt_DT.Left = 1.1875!
        Me.txt_DT.MultiLine = False
        Me.txt_DT.Name = "txt_DT"
        Me.txt_DT.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_DT.Text = "50"
        Me.txt_DT.Top = 2.583!
        Me.txt_DT.Width = 0.5625001!
        '
        'Label9
        '
        Me.Label9.Height = 0.187!
        Me.Label9.HyperLink = Nothing
        Me.Label9.Left = 2.23!
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label9.Text = "Polio"
        Me.Label9.Top = 2.583!
        Me.Label9.Width = 0.5625!
        '
        'txt_Polio
        '
        Me.txt_Polio.CanGrow = False
        Me.txt_Polio.Height = 0.1875!
        Me.txt_Polio.Left = 2.938!
        Me.txt_Polio.MultiLine = False
        Me.txt_Polio.Name = "txt_Polio"
        Me.txt_Polio.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Polio.Text = "20"
        Me.txt_Polio.Top = 2.583!
        Me.txt_Polio.Width = 0.5630002!
        '
        'Label14
        '
        Me.Label14.Height = 0.188!
        Me.Label14.HyperLink = Nothing
        Me.Label14.Left = 0.06200004!
        Me.Label14.Name = "Label14"
        Me.Label14.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label14.Text = "Varicella"
        Me.Label14.Top = 2.883!
        Me.Label14.Width = 1.125!
        '
        'txt_Varicella
        '
        Me.txt_Varicella.CanGrow = False
        Me.txt_Varicella.Height = 0.1875!
        Me.txt_Varicella.Left = 1.187!
        Me.txt_Varicella.MultiLine = False
        Me.txt_Varicella.Name = "txt_Varicella"
        Me.txt_Varicella.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Varicella.Text = "20"
        Me.txt_Varicella.Top = 2.833!
        Me.txt_Varicella.Width = 0.5630001!
        '
        'Label11
        '
        Me.Label11.Height = 0.188!
        Me.Label11.HyperLink = Nothing
        Me.Label11.Left = 2.23!
        Me.Label11.Name = "Label11"
        Me.Label11.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label11.Text = "MMR"
        Me.Label11.Top = 2.883!
        Me.Label11.Width = 0.625!
        '
        'txt_MMR
        '
        Me.txt_MMR.CanGrow = False
        Me.txt_MMR.Height = 0.1875!
        Me.txt_MMR.Left = 2.938!
        Me.txt_MMR.MultiLine = False
        Me.txt_MMR.Name = "txt_MMR"
        Me.txt_MMR.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_MMR.Text = "20"
        Me.txt_MMR.Top = 2.883!
        Me.txt_MMR.Width = 0.5619998!
        '
        'Label5
        '
        Me.Label5.Height = 0.1880001!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 0.062!
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label5.Text = "Measles"
        Me.Label5.Top = 3.083!
        Me.Label5.Width = 1.125!
        '
        'txt_Measles2
        '
        Me.txt_Measles2.CanGrow = False
        Me.txt_Measles2.Height = 0.1875!
        Me.txt_Measles2.Left = 1.187!
        Me.txt_Measles2.MultiLine = False
        Me.txt_Measles2.Name = "txt_Measles2"
        Me.txt_Measles2.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Measles2.Text = "20"
        Me.txt_Measles2.Top = 3.083!
        Me.txt_Measles2.Width = 0.5630001!
        '
        'Label12
        '
        Me.Label12.Height = 0.187!
        Me.Label12.HyperLink = Nothing
        Me.Label12.Left = 0.06200001!
        Me.Label12.Name = "Label12"
        Me.Label12.Style = "font-size: 9.75pt; font-weight: normal"
        Me.Label12.Text = "Hep B"
        Me.Label12.Top = 3.333!
        Me.Label12.Width = 1.125!
        '
        'txt_HepB
        '
        Me.txt_HepB.CanGrow = False
        Me.txt_HepB.Height = 0.1875!
        Me.txt_HepB.Left = 1.187!
        Me.txt_HepB.MultiLine = False
        Me.txt_HepB.Name = "txt_HepB"
        Me.txt_HepB.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_HepB.Text = "50"
        Me.txt_HepB.Top = 3.333!
        Me.txt_HepB.Width = 0.5630001!
        '
        'Label13
        '
        Me.Label13.Height = 0.187!
        Me.Label13.HyperLink = Nothing
        Me.Label13.Left = 2.23!
        Me.Label13.Name = "Label13"
        Me.Label13.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label13.Text = "Hep A"
        Me.Label13.Top = 3.333!
        Me.Label13.Width = 0.625!
        '
        'txt_HepA
        '
        Me.txt_HepA.CanGrow = False
        Me.txt_HepA.Height = 0.1875!
        Me.txt_HepA.Left = 2.938!
        Me.txt_HepA.MultiLine = False
        Me.txt_HepA.Name = "txt_HepA"
        Me.txt_HepA.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_HepA.Text = "20"
        Me.txt_HepA.Top = 3.333!
        Me.txt_HepA.Width = 0.5630001!
        '
        'Label1
        '
        Me.Label1.Height = 0.187!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.062!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label1.Text = "All"
        Me.Label1.Top = 3.583!
        Me.Label1.Width = 1.125!
        '
        'txt_Complete
        '
        Me.txt_Complete.CanGrow = False
        Me.txt_Complete.Height = 0.1875!
        Me.txt_Complete.Left = 1.187!
        Me.txt_Complete.MultiLine = False
        Me.txt_Complete.Name = "txt_Complete"
        Me.txt_Complete.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Complete.Text = "20"
        Me.txt_Complete.Top = 3.583!
        Me.txt_Complete.Width = 0.5630001!
        '
        'Label17
        '
        Me.Label17.Height = 0.2495003!
        Me.Label17.HyperLink = Nothing
        Me.Label17.Left = 0.06199996!
        Me.Label17.Name = "Label17"
        Me.Label17.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label17.Text = "NONMEDICAL EXEMPTIONS BY VACCINE"
        Me.Label17.Top = 3.995!
        Me.Label17.Width = 2.938!
        '
        'Label106
        '
        Me.Label106.Height = 0.1870003!
        Me.Label106.HyperLink = Nothing
        Me.Label106.Left = 0.06199996!
        Me.Label106.Name = "Label106"
        Me.Label106.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label106.Text = "D/T/P"
        Me.Label106.Top = 4.245!
        Me.Label106.Width = 1.125!
        '
        'txt_DT_2
        '
        Me.txt_DT_2.CanGrow = False
        Me.txt_DT_2.Height = 0.1870003!
        Me.txt_DT_2.Left = 1.25!
        Me.txt_DT_2.MultiLine = False
        Me.txt_DT_2.Name = "txt_DT_2"
        Me.txt_DT_2.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_DT_2.Text = "30"
        Me.txt_DT_2.Top = 4.245!
        Me.txt_DT_2.Width = 0.5!
        '
        'Label109
        '
        Me.Label109.Height = 0.1870003!
        Me.Label109.HyperLink = Nothing
        Me.Label109.Left = 2.23!
        Me.Label109.Name = "Label109"
        Me.Label109.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label109.Text = "Polio"
        Me.Label109.Top = 4.245!
        Me.Label109.Width = 0.625!
        '
        'txt_Polio_2
        '
        Me.txt_Polio_2.CanGrow = False
        Me.txt_Polio_2.Height = 0.1870003!
        Me.txt_Polio_2.Left = 3.002!
        Me.txt_Polio_2.MultiLine = False
        Me.txt_Polio_2.Name = "txt_Polio_2"
        Me.txt_Polio_2.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Polio_2.Text = "30"
        Me.txt_Polio_2.Top = 4.245!
        Me.txt_Polio_2.Width = 0.5!
        '
        'Label105
        '
        Me.Label105.Height = 0.1870003!
        Me.Label105.HyperLink = Nothing
        Me.Label105.Left = 2.23!
        Me.Label105.Name = "Label105"
        Me.Label105.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label105.Text = "Measles"
        Me.Label105.Top = 4.495!
        Me.Label105.Width = 0.625!
        '
        'txt_Measles2_2
        '
        Me.txt_Measles2_2.CanGrow = False
        Me.txt_Measles2_2.Height = 0.1870003!
        Me.txt_Measles2_2.Left = 3.001501!
        Me.txt_Measles2_2.MultiLine = False
        Me.txt_Measles2_2.Name = "txt_Measles2_2"
        Me.txt_Measles2_2.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Measles2_2.Text = "30"
        Me.txt_Measles2_2.Top = 4.495!
        Me.txt_Measles2_2.Width = 0.5!
        '
        'Label111
        '
        Me.Label111.Height = 0.1870003!
        Me.Label111.HyperLink = Nothing
        Me.Label111.Left = 0.06199996!
        Me.Label111.Name = "Label111"
        Me.Label111.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label111.Text = "Mumps"
        Me.Label111.Top = 4.745!
        Me.Label111.Width = 1.125!
        '
        'txt_Mumps
        '
        Me.txt_Mumps.CanGrow = False
        Me.txt_Mumps.Height = 0.1870003!
        Me.txt_Mumps.Left = 1.25!
        Me.txt_Mumps.MultiLine = False
        Me.txt_Mumps.Name = "txt_Mumps"
        Me.txt_Mumps.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Mumps.Text = "30"
        Me.txt_Mumps.Top = 4.745!
        Me.txt_Mumps.Width = 0.5!
        '
        'Label114
        '
        Me.Label114.Height = 0.1870003!
        Me.Label114.HyperLink = Nothing
        Me.Label114.Left = 0.06200017!
        Me.Label114.Name = "Label114"
        Me.Label114.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label114.Text = "Varicella"
        Me.Label114.Top = 4.495!
        Me.Label114.Width = 1.125!
        '
        'txt_Complete_2
        '
        Me.txt_Complete_2.CanGrow = False
        Me.txt_Complete_2.Height = 0.1870003!
        Me.txt_Complete_2.Left = 1.251!
        Me.txt_Complete_2.MultiLine = False
        Me.txt_Complete_2.Name = "txt_Complete_2"
        Me.txt_Complete_2.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Complete_2.Text = "30"
        Me.txt_Complete_2.Top = 5.474!
        Me.txt_Complete_2.Width = 0.5!
        '
        'txt_Varicella_2
        '
        Me.txt_Varicella_2.CanGrow = False
        Me.txt_Varicella_2.Height = 0.1870003!
        Me.txt_Varicella_2.Left = 1.250501!
        Me.txt_Varicella_2.MultiLine = False
        Me.txt_Varicella_2.Name = "txt_Varicella_2"
        Me.txt_Varicella_2.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Varicella_2.Text = "30"
        Me.txt_Varicella_2.Top = 4.495!
        Me.txt_Varicella_2.Width = 0.5!
        '
        'Label113
        '
        Me.Label113.Height = 0.1870003!
        Me.Label113.HyperLink = Nothing
        Me.Label113.Left = 2.25!
        Me.Label113.Name = "Label113"
        Me.Label113.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label113.Text = "Hep A"
        Me.Label113.Top = 4.995!
        Me.Label113.Width = 0.605!
        '
        'Label112
        '
        Me.Label112.Height = 0.1870003!
        Me.Label112.HyperLink = Nothing
        Me.Label112.Left = 0.06200017!
        Me.Label112.Name = "Label112"
        Me.Label112.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label112.Text = "Hep B"
        Me.Label112.Top = 4.995!
        Me.Label112.Width = 1.125!
        '
        'txt_HepB_2
        '
        Me.txt_HepB_2.CanGrow = False
        Me.txt_HepB_2.Height = 0.1870003!
        Me.txt_HepB_2.Left = 1.25!
        Me.txt_HepB_2.MultiLine = False
        Me.txt_HepB_2.Name = "txt_HepB_2"
        Me.txt_HepB_2.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_HepB_2.Text = "30"
        Me.txt_HepB_2.Top = 4.995!
        Me.txt_HepB_2.Width = 0.5!
        '
        'txt_HepA_2
        '
        Me.txt_HepA_2.CanGrow = False
        Me.txt_HepA_2.Height = 0.1870003!
        Me.txt_HepA_2.Left = 3.002001!
        Me.txt_HepA_2.MultiLine = False
        Me.txt_HepA_2.Name = "txt_HepA_2"
        Me.txt_HepA_2.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_HepA_2.Text = "30"
        Me.txt_HepA_2.Top = 4.995!
        Me.txt_HepA_2.Width = 0.5!
        '
        'Label20
        '
        Me.Label20.Height = 0.1870003!
        Me.Label20.HyperLink = Nothing
        Me.Label20.Left = 0.06249938!
        Me.Label20.Name = "Label20"
        Me.Label20.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label20.Text = "All"
        Me.Label20.Top = 5.474!
        Me.Label20.Width = 1.125!
        '
        'Label21
        '
        Me.Label21.Height = 0.1870003!
        Me.Label21.HyperLink = Nothing
        Me.Label21.Left = 2.229!
        Me.Label21.Name = "Label21"
        Me.Label21.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label21.Text = "Rubella"
        Me.Label21.Top = 4.745!
        Me.Label21.Width = 0.6259999!
        '
        'txt_Rubella
        '
        Me.txt_Rubella.CanGrow = False
        Me.txt_Rubella.Height = 0.1870003!
        Me.txt_Rubella.Left = 3.001!
        Me.txt_Rubella.MultiLine = False
        Me.txt_Rubella.Name = "txt_Rubella"
        Me.txt_Rubella.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Rubella.Text = "30"
        Me.txt_Rubella.Top = 4.745!
        Me.txt_Rubella.Width = 0.5!
        '
        'Line2
        '
        Me.Line2.Height = 0.0!
        Me.Line2.Left = 0.5!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 2.4!
        Me.Line2.Width = 2.562!
        Me.Line2.X1 = 0.5!
        Me.Line2.X2 = 3.062!
        Me.Line2.Y1 = 2.4!
        Me.Line2.Y2 = 2.4!
        '
        'Line3
        '
        Me.Line3.Height = 0.0!
        Me.Line3.Left = 0.5!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 3.932!
        Me.Line3.Width = 2.562!
        Me.Line3.X1 = 0.5!
        Me.Line3.X2 = 3.062!
        Me.Line3.Y1 = 3.932!
        Me.Line3.Y2 = 3.932!
        '
        'txt_Hib
        '
        Me.txt_Hib.CanGrow = False
        Me.txt_Hib.Height = 0.1870003!
        Me.txt_Hib.Left = 1.25!
        Me.txt_Hib.MultiLine = False
        Me.txt_Hib.Name = "txt_Hib"
        Me.txt_Hib.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Hib.Text = "30"
        Me.txt_Hib.Top = 5.245!
        Me.txt_Hib.Width = 0.5!
        '
        'Label22
        '
        Me.Label22.Height = 0.1870003!
        Me.Label22.HyperLink = Nothing
        Me.Label22.Left = 0.062!
        Me.Label22.Name = "Label22"
        Me.Label22.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.Label22.Text = "Hib"
        Me.Label22.Top = 5.245!
        Me.Label22.Width = 1.125!
        '
        'PageFooter
        '
        Me.PageFooter.CanGrow = False
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        Me.PageFooter.Visible = False
        '
        'RptOregonComplSub2
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.0!
        Me.PageSettings.Margins.Left = 0.0!
        Me.PageSettings.Margins.Right = 0.0!
        Me.PageSettings.Margins.Top = 0.0!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.35!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                    "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TtlEnrollment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotCounted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AdjEnrollment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Measles2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Relig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Medical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Polio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MMR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_HepB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_HepA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Complete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Under18mos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label106, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DT_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label109, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Polio_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label105, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Measles2_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label111, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Mumps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label114, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Complete_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Varicella_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label113, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label112, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_HepB_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_HepA_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Varicella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMed_Mod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NonMed_HCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Rubella, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Hib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
    Friend WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_TtlEnrollment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NotCounted As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_AdjEnrollment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Measles2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_DT As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Relig As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Medical As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Polio As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NoRecord As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_MMR As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_HepB As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_HepA As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Grade As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Complete As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Under18mos As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label106 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_DT_2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label109 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Polio_2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label105 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Measles2_2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label111 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Mumps As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label114 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Complete_2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Varicella_2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label113 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label112 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_HepB_2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_HepA_2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Varicella As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMed_Mod As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_NonMed_HCP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label20 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label21 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_Rubella As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents txt_Hib As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label22 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
