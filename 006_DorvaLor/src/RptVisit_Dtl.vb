Option Compare Text

''' <summary>
''' Detail report that prints one health-office visit per page. DataInitialize builds the list of
''' visits, keeping only the highest revision of each, and each Detail pass formats the next visit
''' in that list. Report controls keep their Text and Visible state from one Detail pass to the
''' next, so a value changed for one visit stays in effect for later visits unless another branch
''' sets it again.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptVisit_Dtl
    Inherits NABaseRpt

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' Read in Detail_Format to choose between fetches narrowed to one revision and fetches of all
    ''' revisions. It is also passed to every FmtChgdText call, to FmtInvtervText and to RptMedsDtl
    ''' as Report_No.
    ''' </summary>
    Private rptno As Integer
    ''' <summary>
    ''' Pain scale text, filled once in ReportStart with an empty entry at index 0. Detail_Format
    ''' checks pain levels against its Count and passes it to every FmtChgdText call that reads the
    ''' visit log rows.
    ''' </summary>
    Private painScl As Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Visit list built in DataInitialize with one Visit_Log per Student_Key and Visit_No pair, in
    ''' the order each pair was first read. Detail_Format reads it by the static record counter, and
    ''' its Count decides when reading stops.
    ''' </summary>
    Private vsts As NAV4_DBAcc.Visit_Logs
    ''' <summary>
    ''' Created in DataInitialize and loaded only for Administration visits, where the Interventions
    ''' of its rows become the actions text. Student visits use rpt_vmeds instead.
    ''' </summary>
    Private meds As NAV4_DBAcc.Visit_Meds
    ''' <summary>
    ''' Special readings for the current visit, cleared and reloaded in each Detail pass. The row
    ''' count from that load decides whether the whole readings block is hidden.
    ''' </summary>
    Private spcl As NAV4_DBAcc.Visit_Spcls
    ''' <summary>
    ''' IHP rows for the current visit, cleared and refilled in each pass. Only the IHP_Name of row
    ''' 0 is printed.
    ''' </summary>
    Private tIHPs As NAV4_DBAcc.IHPs
    ''' <summary>
    ''' Student rows for the current visit's key, cleared before each lookup. A non-zero load count
    ''' means the key belongs to a student, and row 0 supplies the ID, birth date, grade and name.
    ''' </summary>
    Private stdnts As NAV4_DBAcc.Students

    ''' <summary>
    ''' Builds the sections and controls through InitializeComponent. None of the data fields are
    ''' set here. ReportStart and DataInitialize fill them before the first Detail pass.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes the designer container only on an explicit dispose, when disposing is True. The
    ''' call is always passed on to the base report, whatever the flag.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (ARcomponents Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The page header has a fixed height and gets no controls in InitializeComponent. Every visit
    ''' control sits in Detail, and the page footer is empty.
    ''' </summary>
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    ''' <summary>
    ''' One Detail pass formats one visit. KeepTogether is set in the designer, and Detail_Format
    ''' sets NewPage.Before for every visit after the first.
    ''' </summary>
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    ' NOTE: The following procedure is required by the ActiveReports Designer
    ' It can be modified using the ActiveReports Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptVisit_Dtl))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Bod1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_SubjExp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ObjExp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.MedsDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Bod18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.NicNocDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TimeIn = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TimeOut = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_VType = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PainIn = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PainOut = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Temp_0 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Release = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PFPre = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BloodSugar1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_PFPost = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod19 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod20 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Systolic = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod22 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_BPNotes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_IHP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod23 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod24 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod25 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Pulse = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Oximeter = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod26 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_POxNotes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod27 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod28 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod29 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_StudentID = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_DOB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod30 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Contacted = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_bod31 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_FlowNotes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod32 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_NurseName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod33 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Respirations = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod34 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_BPWeight = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod35 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_BloodSugar2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Ketones = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod36 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod37 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.ProcsDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Bod38 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_VS_Pulse = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod39 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_ReferredBy = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod40 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_VstResults = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod41 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Ox_Resp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Bod42 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Ox_Repeat = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Vst_Descrip = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Interventions = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Carbs = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Temp_1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Bod1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_SubjExp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ObjExp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TimeIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_VType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PainIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PainOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Temp_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Release, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PFPre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BloodSugar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_PFPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Systolic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BPNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_IHP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Pulse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Oximeter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_POxNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Contacted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_bod31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_FlowNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NurseName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Respirations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BPWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BloodSugar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ketones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_VS_Pulse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ReferredBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_VstResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ox_Resp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ox_Repeat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Vst_Descrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Interventions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Carbs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Temp_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7708333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Bod1, Me.lbl_Bod2, Me.lbl_Bod3, Me.lbl_Bod4, Me.lbl_Bod5, Me.lbl_Bod6, Me.lbl_Bod7, Me.lbl_Bod8, Me.lbl_Bod9, Me.lbl_Bod10, Me.txt_SubjExp, Me.txt_ObjExp, Me.lbl_Bod11, Me.lbl_Bod12, Me.lbl_Bod13, Me.lbl_Bod14, Me.lbl_Bod15, Me.lbl_Bod16, Me.lbl_Bod17, Me.MedsDtl, Me.lbl_Bod18, Me.NicNocDtl, Me.txt_Date, Me.txt_TimeIn, Me.txt_TimeOut, Me.txt_VType, Me.txt_PainIn, Me.txt_PainOut, Me.txt_Temp_0, Me.txt_Release, Me.txt_PFPre, Me.txt_BloodSugar1, Me.txt_PFPost, Me.txt_Notes, Me.txt_StudentName, Me.lbl_Bod19, Me.lbl_Bod20, Me.txt_Systolic, Me.lbl_Bod22, Me.txt_BPNotes, Me.txt_IHP, Me.lbl_Bod23, Me.lbl_Bod24, Me.lbl_Bod25, Me.txt_Pulse, Me.txt_Oximeter, Me.lbl_Bod26, Me.txt_POxNotes, Me.lbl_Bod27, Me.lbl_Bod28, Me.lbl_Bod29, Me.txt_StudentID, Me.txt_DOB, Me.txt_Grade, Me.lbl_Bod30, Me.txt_Contacted, Me.lbl_bod31, Me.txt_FlowNotes, Me.lbl_Bod32, Me.txt_NurseName, Me.lbl_Bod33, Me.txt_Respirations, Me.lbl_Bod34, Me.txt_BPWeight, Me.lbl_Bod35, Me.txt_BloodSugar2, Me.txt_Ketones, Me.lbl_Bod36, Me.lbl_Bod37, Me.ProcsDtl, Me.lbl_Bod38, Me.txt_VS_Pulse, Me.lbl_Bod39, Me.txt_ReferredBy, Me.lbl_Bod40, Me.txt_VstResults, Me.lbl_Bod41, Me.txt_Ox_Resp, Me.lbl_Bod42, Me.txt_Ox_Repeat, Me.txt_Vst_Descrip, Me.Label1, Me.Label2, Me.txt_Interventions, Me.Label3, Me.txt_Carbs, Me.txt_Temp_1, Me.Label4})
        Me.Detail.Height = 5.7605!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'lbl_Bod1
        '
        Me.lbl_Bod1.Height = 0.1875!
        Me.lbl_Bod1.HyperLink = Nothing
        Me.lbl_Bod1.Left = 0.0625!
        Me.lbl_Bod1.MultiLine = False
        Me.lbl_Bod1.Name = "lbl_Bod1"
        Me.lbl_Bod1.Style = "text-align: right"
        Me.lbl_Bod1.Text = "Date:"
        Me.lbl_Bod1.Top = 0.6875!
        Me.lbl_Bod1.Width = 0.6875!
        '
        'lbl_Bod2
        '
        Me.lbl_Bod2.Height = 0.1875!
        Me.lbl_Bod2.HyperLink = Nothing
        Me.lbl_Bod2.Left = 0.0625!
        Me.lbl_Bod2.MultiLine = False
        Me.lbl_Bod2.Name = "lbl_Bod2"
        Me.lbl_Bod2.Style = "text-align: right"
        Me.lbl_Bod2.Text = "Time In:"
        Me.lbl_Bod2.Top = 0.875!
        Me.lbl_Bod2.Width = 0.6875!
        '
        'lbl_Bod3
        '
        Me.lbl_Bod3.Height = 0.1875!
        Me.lbl_Bod3.HyperLink = Nothing
        Me.lbl_Bod3.Left = 0.0625!
        Me.lbl_Bod3.MultiLine = False
        Me.lbl_Bod3.Name = "lbl_Bod3"
        Me.lbl_Bod3.Style = "text-align: right"
        Me.lbl_Bod3.Text = "Time Out:"
        Me.lbl_Bod3.Top = 1.0625!
        Me.lbl_Bod3.Width = 0.6875!
        '
        'lbl_Bod4
        '
        Me.lbl_Bod4.Height = 0.1875!
        Me.lbl_Bod4.HyperLink = Nothing
        Me.lbl_Bod4.Left = 2.25!
        Me.lbl_Bod4.MultiLine = False
        Me.lbl_Bod4.Name = "lbl_Bod4"
        Me.lbl_Bod4.Style = "text-align: right"
        Me.lbl_Bod4.Text = "Visit Type:"
        Me.lbl_Bod4.Top = 0.6875!
        Me.lbl_Bod4.Width = 0.75!
        '
        'lbl_Bod5
        '
        Me.lbl_Bod5.Height = 0.1875!
        Me.lbl_Bod5.HyperLink = Nothing
        Me.lbl_Bod5.Left = 0.812!
        Me.lbl_Bod5.MultiLine = False
        Me.lbl_Bod5.Name = "lbl_Bod5"
        Me.lbl_Bod5.Style = "text-align: right"
        Me.lbl_Bod5.Text = "Pain Level In:"
        Me.lbl_Bod5.Top = 2.573!
        Me.lbl_Bod5.Width = 1.1875!
        '
        'lbl_Bod6
        '
        Me.lbl_Bod6.Height = 0.1875!
        Me.lbl_Bod6.HyperLink = Nothing
        Me.lbl_Bod6.Left = 4.0!
        Me.lbl_Bod6.MultiLine = False
        Me.lbl_Bod6.Name = "lbl_Bod6"
        Me.lbl_Bod6.Style = "text-align: right"
        Me.lbl_Bod6.Text = "Pain Level Out:"
        Me.lbl_Bod6.Top = 2.573!
        Me.lbl_Bod6.Width = 1.1875!
        '
        'lbl_Bod7
        '
        Me.lbl_Bod7.Height = 0.1875!
        Me.lbl_Bod7.HyperLink = Nothing
        Me.lbl_Bod7.Left = 1.0!
        Me.lbl_Bod7.MultiLine = False
        Me.lbl_Bod7.Name = "lbl_Bod7"
        Me.lbl_Bod7.Style = "text-align: right"
        Me.lbl_Bod7.Text = "Temperature (initial):"
        Me.lbl_Bod7.Top = 2.375!
        Me.lbl_Bod7.Width = 1.312!
        '
        'lbl_Bod8
        '
        Me.lbl_Bod8.Height = 0.1875!
        Me.lbl_Bod8.HyperLink = Nothing
        Me.lbl_Bod8.Left = 2.0!
        Me.lbl_Bod8.MultiLine = False
        Me.lbl_Bod8.Name = "lbl_Bod8"
        Me.lbl_Bod8.Style = "text-align: right"
        Me.lbl_Bod8.Text = "Released to:"
        Me.lbl_Bod8.Top = 0.875!
        Me.lbl_Bod8.Width = 1.0!
        '
        'lbl_Bod9
        '
        Me.lbl_Bod9.Height = 0.1875!
        Me.lbl_Bod9.HyperLink = Nothing
        Me.lbl_Bod9.Left = 0.0625!
        Me.lbl_Bod9.MultiLine = False
        Me.lbl_Bod9.Name = "lbl_Bod9"
        Me.lbl_Bod9.Style = "text-decoration: underline"
        Me.lbl_Bod9.Text = "Student's Explanation (Subjective)"
        Me.lbl_Bod9.Top = 1.5!
        Me.lbl_Bod9.Width = 3.0625!
        '
        'lbl_Bod10
        '
        Me.lbl_Bod10.Height = 0.1875!
        Me.lbl_Bod10.HyperLink = Nothing
        Me.lbl_Bod10.Left = 3.3125!
        Me.lbl_Bod10.MultiLine = False
        Me.lbl_Bod10.Name = "lbl_Bod10"
        Me.lbl_Bod10.Style = "text-decoration: underline"
        Me.lbl_Bod10.Text = "Observations (Objective)"
        Me.lbl_Bod10.Top = 1.5!
        Me.lbl_Bod10.Width = 3.0625!
        '
        'txt_SubjExp
        '
        Me.txt_SubjExp.Height = 0.1875!
        Me.txt_SubjExp.Left = 0.0625!
        Me.txt_SubjExp.Name = "txt_SubjExp"
        Me.txt_SubjExp.Text = Nothing
        Me.txt_SubjExp.Top = 1.6875!
        Me.txt_SubjExp.Width = 3.0625!
        '
        'txt_ObjExp
        '
        Me.txt_ObjExp.Height = 0.1875!
        Me.txt_ObjExp.Left = 3.3125!
        Me.txt_ObjExp.Name = "txt_ObjExp"
        Me.txt_ObjExp.Text = Nothing
        Me.txt_ObjExp.Top = 1.6875!
        Me.txt_ObjExp.Width = 3.5!
        '
        'lbl_Bod11
        '
        Me.lbl_Bod11.Height = 0.1875!
        Me.lbl_Bod11.HyperLink = Nothing
        Me.lbl_Bod11.Left = 6.250006E-02!
        Me.lbl_Bod11.MultiLine = False
        Me.lbl_Bod11.Name = "lbl_Bod11"
        Me.lbl_Bod11.Style = "text-align: right"
        Me.lbl_Bod11.Text = "Flowmeter:"
        Me.lbl_Bod11.Top = 3.323!
        Me.lbl_Bod11.Width = 0.8125!
        '
        'lbl_Bod12
        '
        Me.lbl_Bod12.Height = 0.1875!
        Me.lbl_Bod12.HyperLink = Nothing
        Me.lbl_Bod12.Left = 6.250006E-02!
        Me.lbl_Bod12.MultiLine = False
        Me.lbl_Bod12.Name = "lbl_Bod12"
        Me.lbl_Bod12.Style = "text-align: right"
        Me.lbl_Bod12.Text = "Glucometer:"
        Me.lbl_Bod12.Top = 3.5105!
        Me.lbl_Bod12.Width = 0.8125!
        '
        'lbl_Bod13
        '
        Me.lbl_Bod13.Height = 0.1875!
        Me.lbl_Bod13.HyperLink = Nothing
        Me.lbl_Bod13.Left = 0.8750001!
        Me.lbl_Bod13.MultiLine = False
        Me.lbl_Bod13.Name = "lbl_Bod13"
        Me.lbl_Bod13.Style = "text-align: right"
        Me.lbl_Bod13.Text = "Peak Flow (pre):"
        Me.lbl_Bod13.Top = 3.323!
        Me.lbl_Bod13.Width = 1.125!
        '
        'lbl_Bod14
        '
        Me.lbl_Bod14.Height = 0.1875!
        Me.lbl_Bod14.HyperLink = Nothing
        Me.lbl_Bod14.Left = 0.8750001!
        Me.lbl_Bod14.MultiLine = False
        Me.lbl_Bod14.Name = "lbl_Bod14"
        Me.lbl_Bod14.Style = "text-align: right"
        Me.lbl_Bod14.Text = "BS (initial):"
        Me.lbl_Bod14.Top = 3.5105!
        Me.lbl_Bod14.Width = 1.125!
        '
        'lbl_Bod15
        '
        Me.lbl_Bod15.Height = 0.1875!
        Me.lbl_Bod15.HyperLink = Nothing
        Me.lbl_Bod15.Left = 2.5625!
        Me.lbl_Bod15.MultiLine = False
        Me.lbl_Bod15.Name = "lbl_Bod15"
        Me.lbl_Bod15.Style = "text-align: right"
        Me.lbl_Bod15.Text = "(post):"
        Me.lbl_Bod15.Top = 3.323!
        Me.lbl_Bod15.Width = 0.5625!
        '
        'lbl_Bod16
        '
        Me.lbl_Bod16.Height = 0.1875!
        Me.lbl_Bod16.HyperLink = Nothing
        Me.lbl_Bod16.Left = 3.625!
        Me.lbl_Bod16.MultiLine = False
        Me.lbl_Bod16.Name = "lbl_Bod16"
        Me.lbl_Bod16.Style = "text-align: right"
        Me.lbl_Bod16.Text = "Notes:"
        Me.lbl_Bod16.Top = 3.5105!
        Me.lbl_Bod16.Width = 0.4375!
        '
        'lbl_Bod17
        '
        Me.lbl_Bod17.Height = 0.25!
        Me.lbl_Bod17.HyperLink = Nothing
        Me.lbl_Bod17.Left = 6.250006E-02!
        Me.lbl_Bod17.Name = "lbl_Bod17"
        Me.lbl_Bod17.Style = "font-size: 12pt; font-weight: bold"
        Me.lbl_Bod17.Text = "Medications"
        Me.lbl_Bod17.Top = 4.323!
        Me.lbl_Bod17.Width = 1.125!
        '
        'MedsDtl
        '
        Me.MedsDtl.CloseBorder = False
        Me.MedsDtl.Height = 0.1875!
        Me.MedsDtl.Left = 6.250006E-02!
        Me.MedsDtl.Name = "MedsDtl"
        Me.MedsDtl.Report = Nothing
        Me.MedsDtl.Top = 4.573!
        Me.MedsDtl.Width = 6.75!
        '
        'lbl_Bod18
        '
        Me.lbl_Bod18.Height = 0.25!
        Me.lbl_Bod18.HyperLink = Nothing
        Me.lbl_Bod18.Left = 6.250006E-02!
        Me.lbl_Bod18.Name = "lbl_Bod18"
        Me.lbl_Bod18.Style = "font-size: 12pt; font-weight: bold"
        Me.lbl_Bod18.Text = "IHP"
        Me.lbl_Bod18.Top = 5.323!
        Me.lbl_Bod18.Visible = False
        Me.lbl_Bod18.Width = 1.125!
        '
        'NicNocDtl
        '
        Me.NicNocDtl.CanGrow = False
        Me.NicNocDtl.CloseBorder = False
        Me.NicNocDtl.Height = 0.1875!
        Me.NicNocDtl.Left = 6.250006E-02!
        Me.NicNocDtl.Name = "NicNocDtl"
        Me.NicNocDtl.Report = Nothing
        Me.NicNocDtl.Top = 5.573!
        Me.NicNocDtl.Visible = False
        Me.NicNocDtl.Width = 6.75!
        '
        'txt_Date
        '
        Me.txt_Date.Height = 0.1875!
        Me.txt_Date.Left = 0.8125!
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Text = Nothing
        Me.txt_Date.Top = 0.6875!
        Me.txt_Date.Width = 1.4375!
        '
        'txt_TimeIn
        '
        Me.txt_TimeIn.Height = 0.1875!
        Me.txt_TimeIn.Left = 0.8125!
        Me.txt_TimeIn.Name = "txt_TimeIn"
        Me.txt_TimeIn.Text = Nothing
        Me.txt_TimeIn.Top = 0.875!
        Me.txt_TimeIn.Width = 0.8125!
        '
        'txt_TimeOut
        '
        Me.txt_TimeOut.Height = 0.1875!
        Me.txt_TimeOut.Left = 0.8125!
        Me.txt_TimeOut.Name = "txt_TimeOut"
        Me.txt_TimeOut.Text = Nothing
        Me.txt_TimeOut.Top = 1.0625!
        Me.txt_TimeOut.Width = 0.8125!
        '
        'txt_VType
        '
        Me.txt_VType.Height = 0.1875!
        Me.txt_VType.Left = 3.0625!
        Me.txt_VType.Name = "txt_VType"
        Me.txt_VType.Text = Nothing
        Me.txt_VType.Top = 0.6875!
        Me.txt_VType.Width = 1.25!
        '
        'txt_PainIn
        '
        Me.txt_PainIn.Height = 0.1875!
        Me.txt_PainIn.Left = 2.062!
        Me.txt_PainIn.Name = "txt_PainIn"
        Me.txt_PainIn.Text = Nothing
        Me.txt_PainIn.Top = 2.573!
        Me.txt_PainIn.Width = 1.5625!
        '
        'txt_PainOut
        '
        Me.txt_PainOut.Height = 0.1875!
        Me.txt_PainOut.Left = 5.238!
        Me.txt_PainOut.Name = "txt_PainOut"
        Me.txt_PainOut.Text = Nothing
        Me.txt_PainOut.Top = 2.573!
        Me.txt_PainOut.Width = 1.5625!
        '
        'txt_Temp_0
        '
        Me.txt_Temp_0.Height = 0.1875!
        Me.txt_Temp_0.Left = 2.375!
        Me.txt_Temp_0.Name = "txt_Temp_0"
        Me.txt_Temp_0.Text = Nothing
        Me.txt_Temp_0.Top = 2.375!
        Me.txt_Temp_0.Width = 1.25!
        '
        'txt_Release
        '
        Me.txt_Release.Height = 0.1875!
        Me.txt_Release.Left = 3.0625!
        Me.txt_Release.Name = "txt_Release"
        Me.txt_Release.Text = Nothing
        Me.txt_Release.Top = 0.875!
        Me.txt_Release.Width = 1.25!
        '
        'txt_PFPre
        '
        Me.txt_PFPre.Height = 0.1875!
        Me.txt_PFPre.Left = 2.0625!
        Me.txt_PFPre.Name = "txt_PFPre"
        Me.txt_PFPre.Text = Nothing
        Me.txt_PFPre.Top = 3.323!
        Me.txt_PFPre.Width = 0.4375!
        '
        'txt_BloodSugar1
        '
        Me.txt_BloodSugar1.Height = 0.1875!
        Me.txt_BloodSugar1.Left = 2.0625!
        Me.txt_BloodSugar1.Name = "txt_BloodSugar1"
        Me.txt_BloodSugar1.Text = Nothing
        Me.txt_BloodSugar1.Top = 3.5105!
        Me.txt_BloodSugar1.Width = 0.4375!
        '
        'txt_PFPost
        '
        Me.txt_PFPost.Height = 0.1875!
        Me.txt_PFPost.Left = 3.1875!
        Me.txt_PFPost.Name = "txt_PFPost"
        Me.txt_PFPost.Text = Nothing
        Me.txt_PFPost.Top = 3.323!
        Me.txt_PFPost.Width = 0.4375!
        '
        'txt_Notes
        '
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 4.0625!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 3.5105!
        Me.txt_Notes.Width = 2.75!
        '
        'txt_StudentName
        '
        Me.txt_StudentName.CanGrow = False
        Me.txt_StudentName.Height = 0.1875!
        Me.txt_StudentName.Left = 0.0625!
        Me.txt_StudentName.MultiLine = False
        Me.txt_StudentName.Name = "txt_StudentName"
        Me.txt_StudentName.Style = "font-weight: bold"
        Me.txt_StudentName.Text = Nothing
        Me.txt_StudentName.Top = 0.0625!
        Me.txt_StudentName.Width = 2.9375!
        '
        'lbl_Bod19
        '
        Me.lbl_Bod19.Height = 0.1875!
        Me.lbl_Bod19.HyperLink = Nothing
        Me.lbl_Bod19.Left = 0.0625!
        Me.lbl_Bod19.MultiLine = False
        Me.lbl_Bod19.Name = "lbl_Bod19"
        Me.lbl_Bod19.Style = "text-align: right"
        Me.lbl_Bod19.Text = "Vital Signs:"
        Me.lbl_Bod19.Top = 2.375!
        Me.lbl_Bod19.Width = 0.8125!
        '
        'lbl_Bod20
        '
        Me.lbl_Bod20.Height = 0.1875!
        Me.lbl_Bod20.HyperLink = Nothing
        Me.lbl_Bod20.Left = 0.8750001!
        Me.lbl_Bod20.MultiLine = False
        Me.lbl_Bod20.Name = "lbl_Bod20"
        Me.lbl_Bod20.Style = "text-align: right"
        Me.lbl_Bod20.Text = "Blood Pressure:  "
        Me.lbl_Bod20.Top = 2.7605!
        Me.lbl_Bod20.Width = 1.125!
        '
        'txt_Systolic
        '
        Me.txt_Systolic.Height = 0.1875!
        Me.txt_Systolic.Left = 2.0625!
        Me.txt_Systolic.Name = "txt_Systolic"
        Me.txt_Systolic.Style = "text-align: left"
        Me.txt_Systolic.Text = Nothing
        Me.txt_Systolic.Top = 2.7605!
        Me.txt_Systolic.Width = 0.7495!
        '
        'lbl_Bod22
        '
        Me.lbl_Bod22.Height = 0.1875!
        Me.lbl_Bod22.HyperLink = Nothing
        Me.lbl_Bod22.Left = 3.625!
        Me.lbl_Bod22.MultiLine = False
        Me.lbl_Bod22.Name = "lbl_Bod22"
        Me.lbl_Bod22.Style = "text-align: right"
        Me.lbl_Bod22.Text = "Notes:"
        Me.lbl_Bod22.Top = 2.948!
        Me.lbl_Bod22.Width = 0.4375!
        '
        'txt_BPNotes
        '
        Me.txt_BPNotes.Height = 0.1875!
        Me.txt_BPNotes.Left = 4.0625!
        Me.txt_BPNotes.Name = "txt_BPNotes"
        Me.txt_BPNotes.Text = Nothing
        Me.txt_BPNotes.Top = 2.948!
        Me.txt_BPNotes.Width = 2.75!
        '
        'txt_IHP
        '
        Me.txt_IHP.CanGrow = False
        Me.txt_IHP.Height = 0.1875!
        Me.txt_IHP.Left = 3.5!
        Me.txt_IHP.MultiLine = False
        Me.txt_IHP.Name = "txt_IHP"
        Me.txt_IHP.Style = "font-weight: bold; text-align: right"
        Me.txt_IHP.Text = Nothing
        Me.txt_IHP.Top = 0.0625!
        Me.txt_IHP.Visible = False
        Me.txt_IHP.Width = 2.9375!
        '
        'lbl_Bod23
        '
        Me.lbl_Bod23.Height = 0.1875!
        Me.lbl_Bod23.HyperLink = Nothing
        Me.lbl_Bod23.Left = 6.250006E-02!
        Me.lbl_Bod23.MultiLine = False
        Me.lbl_Bod23.Name = "lbl_Bod23"
        Me.lbl_Bod23.Style = "text-align: right"
        Me.lbl_Bod23.Text = "Oximeter:"
        Me.lbl_Bod23.Top = 3.8855!
        Me.lbl_Bod23.Width = 0.8125!
        '
        'lbl_Bod24
        '
        Me.lbl_Bod24.Height = 0.1875!
        Me.lbl_Bod24.HyperLink = Nothing
        Me.lbl_Bod24.Left = 2.5625!
        Me.lbl_Bod24.MultiLine = False
        Me.lbl_Bod24.Name = "lbl_Bod24"
        Me.lbl_Bod24.Style = "text-align: right"
        Me.lbl_Bod24.Text = "Pulse:"
        Me.lbl_Bod24.Top = 4.073!
        Me.lbl_Bod24.Width = 0.5625!
        '
        'lbl_Bod25
        '
        Me.lbl_Bod25.Height = 0.1875!
        Me.lbl_Bod25.HyperLink = Nothing
        Me.lbl_Bod25.Left = 0.8750001!
        Me.lbl_Bod25.MultiLine = False
        Me.lbl_Bod25.Name = "lbl_Bod25"
        Me.lbl_Bod25.Style = "text-align: right"
        Me.lbl_Bod25.Text = "Oximeter:"
        Me.lbl_Bod25.Top = 3.8855!
        Me.lbl_Bod25.Width = 1.125!
        '
        'txt_Pulse
        '
        Me.txt_Pulse.CanShrink = True
        Me.txt_Pulse.Height = 0.1875!
        Me.txt_Pulse.Left = 3.1875!
        Me.txt_Pulse.Name = "txt_Pulse"
        Me.txt_Pulse.Text = Nothing
        Me.txt_Pulse.Top = 4.073!
        Me.txt_Pulse.Width = 0.4375!
        '
        'txt_Oximeter
        '
        Me.txt_Oximeter.CanShrink = True
        Me.txt_Oximeter.Height = 0.1875!
        Me.txt_Oximeter.Left = 2.0625!
        Me.txt_Oximeter.Name = "txt_Oximeter"
        Me.txt_Oximeter.Text = Nothing
        Me.txt_Oximeter.Top = 3.8855!
        Me.txt_Oximeter.Width = 0.4375!
        '
        'lbl_Bod26
        '
        Me.lbl_Bod26.Height = 0.1875!
        Me.lbl_Bod26.HyperLink = Nothing
        Me.lbl_Bod26.Left = 3.625!
        Me.lbl_Bod26.MultiLine = False
        Me.lbl_Bod26.Name = "lbl_Bod26"
        Me.lbl_Bod26.Style = "text-align: right"
        Me.lbl_Bod26.Text = "Notes:"
        Me.lbl_Bod26.Top = 3.8855!
        Me.lbl_Bod26.Width = 0.4375!
        '
        'txt_POxNotes
        '
        Me.txt_POxNotes.CanShrink = True
        Me.txt_POxNotes.Height = 0.1875!
        Me.txt_POxNotes.Left = 4.0625!
        Me.txt_POxNotes.Name = "txt_POxNotes"
        Me.txt_POxNotes.Text = Nothing
        Me.txt_POxNotes.Top = 3.8855!
        Me.txt_POxNotes.Width = 2.75!
        '
        'lbl_Bod27
        '
        Me.lbl_Bod27.Height = 0.1875!
        Me.lbl_Bod27.HyperLink = Nothing
        Me.lbl_Bod27.Left = 0.0625!
        Me.lbl_Bod27.MultiLine = False
        Me.lbl_Bod27.Name = "lbl_Bod27"
        Me.lbl_Bod27.Style = "text-align: right"
        Me.lbl_Bod27.Text = "Student ID:"
        Me.lbl_Bod27.Top = 0.25!
        Me.lbl_Bod27.Width = 0.9375!
        '
        'lbl_Bod28
        '
        Me.lbl_Bod28.Height = 0.1875!
        Me.lbl_Bod28.HyperLink = Nothing
        Me.lbl_Bod28.Left = 0.0625!
        Me.lbl_Bod28.MultiLine = False
        Me.lbl_Bod28.Name = "lbl_Bod28"
        Me.lbl_Bod28.Style = "text-align: right"
        Me.lbl_Bod28.Text = "Date of Birth:"
        Me.lbl_Bod28.Top = 0.4375!
        Me.lbl_Bod28.Width = 0.9375!
        '
        'lbl_Bod29
        '
        Me.lbl_Bod29.Height = 0.1875!
        Me.lbl_Bod29.HyperLink = Nothing
        Me.lbl_Bod29.Left = 2.3125!
        Me.lbl_Bod29.MultiLine = False
        Me.lbl_Bod29.Name = "lbl_Bod29"
        Me.lbl_Bod29.Style = "text-align: right"
        Me.lbl_Bod29.Text = "Grade:"
        Me.lbl_Bod29.Top = 0.25!
        Me.lbl_Bod29.Width = 0.6875!
        '
        'txt_StudentID
        '
        Me.txt_StudentID.CanGrow = False
        Me.txt_StudentID.Height = 0.1875!
        Me.txt_StudentID.Left = 1.0!
        Me.txt_StudentID.MultiLine = False
        Me.txt_StudentID.Name = "txt_StudentID"
        Me.txt_StudentID.Text = Nothing
        Me.txt_StudentID.Top = 0.25!
        Me.txt_StudentID.Width = 1.0!
        '
        'txt_DOB
        '
        Me.txt_DOB.CanGrow = False
        Me.txt_DOB.Height = 0.1875!
        Me.txt_DOB.Left = 1.0!
        Me.txt_DOB.MultiLine = False
        Me.txt_DOB.Name = "txt_DOB"
        Me.txt_DOB.Text = Nothing
        Me.txt_DOB.Top = 0.4375!
        Me.txt_DOB.Width = 0.8125!
        '
        'txt_Grade
        '
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 3.0625!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.25!
        Me.txt_Grade.Width = 1.0!
        '
        'lbl_Bod30
        '
        Me.lbl_Bod30.Height = 0.1875!
        Me.lbl_Bod30.HyperLink = Nothing
        Me.lbl_Bod30.Left = 2.0!
        Me.lbl_Bod30.MultiLine = False
        Me.lbl_Bod30.Name = "lbl_Bod30"
        Me.lbl_Bod30.Style = "text-align: right"
        Me.lbl_Bod30.Text = "Contacted:"
        Me.lbl_Bod30.Top = 1.0625!
        Me.lbl_Bod30.Width = 1.0!
        '
        'txt_Contacted
        '
        Me.txt_Contacted.Height = 0.1875!
        Me.txt_Contacted.Left = 3.0625!
        Me.txt_Contacted.Name = "txt_Contacted"
        Me.txt_Contacted.Text = Nothing
        Me.txt_Contacted.Top = 1.0625!
        Me.txt_Contacted.Width = 1.25!
        '
        'lbl_bod31
        '
        Me.lbl_bod31.Height = 0.1875!
        Me.lbl_bod31.HyperLink = Nothing
        Me.lbl_bod31.Left = 3.625!
        Me.lbl_bod31.MultiLine = False
        Me.lbl_bod31.Name = "lbl_bod31"
        Me.lbl_bod31.Style = "text-align: right"
        Me.lbl_bod31.Text = "Notes:"
        Me.lbl_bod31.Top = 3.323!
        Me.lbl_bod31.Width = 0.4375!
        '
        'txt_FlowNotes
        '
        Me.txt_FlowNotes.Height = 0.1875!
        Me.txt_FlowNotes.Left = 4.0625!
        Me.txt_FlowNotes.Name = "txt_FlowNotes"
        Me.txt_FlowNotes.Text = Nothing
        Me.txt_FlowNotes.Top = 3.323!
        Me.txt_FlowNotes.Width = 2.75!
        '
        'lbl_Bod32
        '
        Me.lbl_Bod32.Height = 0.1875!
        Me.lbl_Bod32.HyperLink = Nothing
        Me.lbl_Bod32.Left = 1.875!
        Me.lbl_Bod32.MultiLine = False
        Me.lbl_Bod32.Name = "lbl_Bod32"
        Me.lbl_Bod32.Style = "text-align: right"
        Me.lbl_Bod32.Text = "Nurse:"
        Me.lbl_Bod32.Top = 0.5!
        Me.lbl_Bod32.Width = 1.125!
        '
        'txt_NurseName
        '
        Me.txt_NurseName.Height = 0.1875!
        Me.txt_NurseName.Left = 3.0625!
        Me.txt_NurseName.Name = "txt_NurseName"
        Me.txt_NurseName.Style = "font-size: 9.75pt; font-weight: normal; ddo-char-set: 0"
        Me.txt_NurseName.Text = Nothing
        Me.txt_NurseName.Top = 0.5!
        Me.txt_NurseName.Width = 3.125!
        '
        'lbl_Bod33
        '
        Me.lbl_Bod33.Height = 0.1875!
        Me.lbl_Bod33.HyperLink = Nothing
        Me.lbl_Bod33.Left = 0.8750001!
        Me.lbl_Bod33.MultiLine = False
        Me.lbl_Bod33.Name = "lbl_Bod33"
        Me.lbl_Bod33.Style = "text-align: right"
        Me.lbl_Bod33.Text = "Respirations:"
        Me.lbl_Bod33.Top = 2.948!
        Me.lbl_Bod33.Width = 1.125!
        '
        'txt_Respirations
        '
        Me.txt_Respirations.CanShrink = True
        Me.txt_Respirations.Height = 0.1875!
        Me.txt_Respirations.Left = 2.0625!
        Me.txt_Respirations.Name = "txt_Respirations"
        Me.txt_Respirations.Text = Nothing
        Me.txt_Respirations.Top = 2.948!
        Me.txt_Respirations.Width = 0.4375!
        '
        'lbl_Bod34
        '
        Me.lbl_Bod34.Height = 0.1875!
        Me.lbl_Bod34.HyperLink = Nothing
        Me.lbl_Bod34.Left = 1.375!
        Me.lbl_Bod34.MultiLine = False
        Me.lbl_Bod34.Name = "lbl_Bod34"
        Me.lbl_Bod34.Style = "text-align: right"
        Me.lbl_Bod34.Text = "Weight:"
        Me.lbl_Bod34.Top = 3.1355!
        Me.lbl_Bod34.Width = 0.625!
        '
        'txt_BPWeight
        '
        Me.txt_BPWeight.CanShrink = True
        Me.txt_BPWeight.Height = 0.1875!
        Me.txt_BPWeight.Left = 2.0625!
        Me.txt_BPWeight.Name = "txt_BPWeight"
        Me.txt_BPWeight.Text = Nothing
        Me.txt_BPWeight.Top = 3.1355!
        Me.txt_BPWeight.Width = 0.4375!
        '
        'lbl_Bod35
        '
        Me.lbl_Bod35.Height = 0.1875!
        Me.lbl_Bod35.HyperLink = Nothing
        Me.lbl_Bod35.Left = 2.5!
        Me.lbl_Bod35.MultiLine = False
        Me.lbl_Bod35.Name = "lbl_Bod35"
        Me.lbl_Bod35.Style = "text-align: right"
        Me.lbl_Bod35.Text = "Ketones:"
        Me.lbl_Bod35.Top = 3.698!
        Me.lbl_Bod35.Width = 0.625!
        '
        'txt_BloodSugar2
        '
        Me.txt_BloodSugar2.Height = 0.1875!
        Me.txt_BloodSugar2.Left = 3.1875!
        Me.txt_BloodSugar2.Name = "txt_BloodSugar2"
        Me.txt_BloodSugar2.Text = Nothing
        Me.txt_BloodSugar2.Top = 3.5105!
        Me.txt_BloodSugar2.Width = 0.4375!
        '
        'txt_Ketones
        '
        Me.txt_Ketones.Height = 0.1875!
        Me.txt_Ketones.Left = 3.1875!
        Me.txt_Ketones.Name = "txt_Ketones"
        Me.txt_Ketones.Text = Nothing
        Me.txt_Ketones.Top = 3.698!
        Me.txt_Ketones.Width = 1.5625!
        '
        'lbl_Bod36
        '
        Me.lbl_Bod36.Height = 0.1875!
        Me.lbl_Bod36.HyperLink = Nothing
        Me.lbl_Bod36.Left = 2.5625!
        Me.lbl_Bod36.MultiLine = False
        Me.lbl_Bod36.Name = "lbl_Bod36"
        Me.lbl_Bod36.Style = "text-align: right"
        Me.lbl_Bod36.Text = "(repeat):"
        Me.lbl_Bod36.Top = 3.5105!
        Me.lbl_Bod36.Width = 0.5625!
        '
        'lbl_Bod37
        '
        Me.lbl_Bod37.Height = 0.25!
        Me.lbl_Bod37.HyperLink = Nothing
        Me.lbl_Bod37.Left = 6.250006E-02!
        Me.lbl_Bod37.Name = "lbl_Bod37"
        Me.lbl_Bod37.Style = "font-size: 12pt; font-weight: bold"
        Me.lbl_Bod37.Text = "Procedures"
        Me.lbl_Bod37.Top = 4.823!
        Me.lbl_Bod37.Width = 1.125!
        '
        'ProcsDtl
        '
        Me.ProcsDtl.CloseBorder = False
        Me.ProcsDtl.Height = 0.1875!
        Me.ProcsDtl.Left = 6.250006E-02!
        Me.ProcsDtl.Name = "ProcsDtl"
        Me.ProcsDtl.Report = Nothing
        Me.ProcsDtl.Top = 5.073!
        Me.ProcsDtl.Width = 6.75!
        '
        'lbl_Bod38
        '
        Me.lbl_Bod38.Height = 0.1875!
        Me.lbl_Bod38.HyperLink = Nothing
        Me.lbl_Bod38.Left = 2.5!
        Me.lbl_Bod38.MultiLine = False
        Me.lbl_Bod38.Name = "lbl_Bod38"
        Me.lbl_Bod38.Style = "text-align: right"
        Me.lbl_Bod38.Text = "Pulse:"
        Me.lbl_Bod38.Top = 2.948!
        Me.lbl_Bod38.Width = 0.625!
        '
        'txt_VS_Pulse
        '
        Me.txt_VS_Pulse.CanShrink = True
        Me.txt_VS_Pulse.Height = 0.1875!
        Me.txt_VS_Pulse.Left = 3.1875!
        Me.txt_VS_Pulse.Name = "txt_VS_Pulse"
        Me.txt_VS_Pulse.Text = Nothing
        Me.txt_VS_Pulse.Top = 2.948!
        Me.txt_VS_Pulse.Width = 0.4375!
        '
        'lbl_Bod39
        '
        Me.lbl_Bod39.Height = 0.1875!
        Me.lbl_Bod39.HyperLink = Nothing
        Me.lbl_Bod39.Left = 4.375!
        Me.lbl_Bod39.MultiLine = False
        Me.lbl_Bod39.Name = "lbl_Bod39"
        Me.lbl_Bod39.Style = "text-align: right"
        Me.lbl_Bod39.Text = "Referred by:"
        Me.lbl_Bod39.Top = 0.6875!
        Me.lbl_Bod39.Width = 1.0!
        '
        'txt_ReferredBy
        '
        Me.txt_ReferredBy.Height = 0.1875!
        Me.txt_ReferredBy.Left = 5.4375!
        Me.txt_ReferredBy.Name = "txt_ReferredBy"
        Me.txt_ReferredBy.Text = Nothing
        Me.txt_ReferredBy.Top = 0.6875!
        Me.txt_ReferredBy.Width = 1.375!
        '
        'lbl_Bod40
        '
        Me.lbl_Bod40.Height = 0.1875!
        Me.lbl_Bod40.HyperLink = Nothing
        Me.lbl_Bod40.Left = 4.375!
        Me.lbl_Bod40.MultiLine = False
        Me.lbl_Bod40.Name = "lbl_Bod40"
        Me.lbl_Bod40.Style = "text-align: right"
        Me.lbl_Bod40.Text = "Visit Results:"
        Me.lbl_Bod40.Top = 0.875!
        Me.lbl_Bod40.Width = 1.0!
        '
        'txt_VstResults
        '
        Me.txt_VstResults.CanShrink = True
        Me.txt_VstResults.Height = 0.1875!
        Me.txt_VstResults.Left = 5.4375!
        Me.txt_VstResults.Name = "txt_VstResults"
        Me.txt_VstResults.Text = Nothing
        Me.txt_VstResults.Top = 0.875!
        Me.txt_VstResults.Width = 1.375!
        '
        'lbl_Bod41
        '
        Me.lbl_Bod41.Height = 0.1875!
        Me.lbl_Bod41.HyperLink = Nothing
        Me.lbl_Bod41.Left = 0.8750001!
        Me.lbl_Bod41.MultiLine = False
        Me.lbl_Bod41.Name = "lbl_Bod41"
        Me.lbl_Bod41.Style = "text-align: right"
        Me.lbl_Bod41.Text = "Respirations:"
        Me.lbl_Bod41.Top = 4.073!
        Me.lbl_Bod41.Width = 1.125!
        '
        'txt_Ox_Resp
        '
        Me.txt_Ox_Resp.CanShrink = True
        Me.txt_Ox_Resp.Height = 0.1875!
        Me.txt_Ox_Resp.Left = 2.0625!
        Me.txt_Ox_Resp.Name = "txt_Ox_Resp"
        Me.txt_Ox_Resp.Text = Nothing
        Me.txt_Ox_Resp.Top = 4.073!
        Me.txt_Ox_Resp.Width = 0.4375!
        '
        'lbl_Bod42
        '
        Me.lbl_Bod42.Height = 0.1875!
        Me.lbl_Bod42.HyperLink = Nothing
        Me.lbl_Bod42.Left = 2.5625!
        Me.lbl_Bod42.MultiLine = False
        Me.lbl_Bod42.Name = "lbl_Bod42"
        Me.lbl_Bod42.Style = "text-align: right"
        Me.lbl_Bod42.Text = "(repeat):"
        Me.lbl_Bod42.Top = 3.8855!
        Me.lbl_Bod42.Width = 0.5625!
        '
        'txt_Ox_Repeat
        '
        Me.txt_Ox_Repeat.Height = 0.1875!
        Me.txt_Ox_Repeat.Left = 3.1875!
        Me.txt_Ox_Repeat.Name = "txt_Ox_Repeat"
        Me.txt_Ox_Repeat.Text = Nothing
        Me.txt_Ox_Repeat.Top = 3.8855!
        Me.txt_Ox_Repeat.Width = 0.4375!
        '
        'txt_Vst_Descrip
        '
        Me.txt_Vst_Descrip.CanShrink = True
        Me.txt_Vst_Descrip.Height = 0.1875!
        Me.txt_Vst_Descrip.Left = 0.8125!
        Me.txt_Vst_Descrip.Name = "txt_Vst_Descrip"
        Me.txt_Vst_Descrip.Text = Nothing
        Me.txt_Vst_Descrip.Top = 1.25!
        Me.txt_Vst_Descrip.Width = 6.0!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0625!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: right"
        Me.Label1.Text = "Descrip:"
        Me.Label1.Top = 1.25!
        Me.Label1.Width = 0.6875!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.0625!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "text-decoration: underline"
        Me.Label2.Text = "Interventions"
        Me.Label2.Top = 1.9375!
        Me.Label2.Width = 3.0625!
        '
        'txt_Interventions
        '
        Me.txt_Interventions.Height = 0.1875!
        Me.txt_Interventions.Left = 0.0625!
        Me.txt_Interventions.Name = "txt_Interventions"
        Me.txt_Interventions.Text = Nothing
        Me.txt_Interventions.Top = 2.125!
        Me.txt_Interventions.Width = 6.75!
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 1.375!
        Me.Label3.MultiLine = False
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "text-align: right"
        Me.Label3.Text = "Carbs:"
        Me.Label3.Top = 3.698!
        Me.Label3.Width = 0.625!
        '
        'txt_Carbs
        '
        Me.txt_Carbs.Height = 0.1875!
        Me.txt_Carbs.Left = 2.0625!
        Me.txt_Carbs.Name = "txt_Carbs"
        Me.txt_Carbs.Text = Nothing
        Me.txt_Carbs.Top = 3.698!
        Me.txt_Carbs.Width = 0.4375!
        '
        'txt_Temp_1
        '
        Me.txt_Temp_1.Height = 0.1875!
        Me.txt_Temp_1.Left = 5.238!
        Me.txt_Temp_1.Name = "txt_Temp_1"
        Me.txt_Temp_1.Text = Nothing
        Me.txt_Temp_1.Top = 2.375!
        Me.txt_Temp_1.Width = 1.574!
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 3.698!
        Me.Label4.MultiLine = False
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "text-align: right"
        Me.Label4.Text = "Temperature (repeat):  "
        Me.Label4.Top = 2.375!
        Me.Label4.Width = 1.489!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptVisit_Dtl
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 6.875!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norm" &
            "al; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Bod1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_SubjExp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ObjExp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TimeIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_VType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PainIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PainOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Temp_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Release, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PFPre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BloodSugar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_PFPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Systolic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BPNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_IHP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Pulse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Oximeter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_POxNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Contacted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_bod31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_FlowNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NurseName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Respirations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BPWeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BloodSugar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ketones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_VS_Pulse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ReferredBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_VstResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ox_Resp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ox_Repeat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Vst_Descrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Interventions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Carbs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Temp_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' The lbl_Bod and Label controls are fixed captions placed in InitializeComponent.
    ''' Detail_Format shows and hides many of them for each visit and rewrites the text of lbl_Bod9,
    ''' lbl_Bod10 and lbl_Bod32.
    ''' </summary>
    Friend WithEvents lbl_Bod1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod9 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' lbl_Bod15 has the designer text "(post):" and is shown only when the post peak-flow text is
    ''' non-empty.
    ''' </summary>
    Friend WithEvents lbl_Bod10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_SubjExp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_ObjExp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod17 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Holds a new RptMedsDtl for each student visit whose first remaining med row has a Med_Key,
    ''' and Nothing otherwise. It is hidden for Administration and made visible again at the start
    ''' of every visit.
    ''' </summary>
    Friend WithEvents MedsDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_Bod18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents NicNocDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TimeIn As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TimeOut As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_VType As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_PainIn As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_PainOut As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Temp_0 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Release As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_PFPre As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BloodSugar1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_PFPost As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Holds the resolved name, which can be the literal text "Administration". Detail_Format later
    ''' compares against that text when it decides whether to show the temperature row.
    ''' </summary>
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod19 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod20 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Systolic As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod22 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_BPNotes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Hidden in the designer. It is shown with "IHP: " and the first IHP name when the visit has
    ''' any IHP, and hidden otherwise.
    ''' </summary>
    Friend WithEvents txt_IHP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod23 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod24 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod25 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Pulse As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Oximeter As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod26 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_POxNotes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod27 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod28 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod29 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_StudentID As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_DOB As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod30 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Contacted As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_bod31 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_FlowNotes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Its caption is rewritten for each visit from the nurse designation, with a colon added at
    ''' the end.
    ''' </summary>
    Friend WithEvents lbl_Bod32 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_NurseName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod34 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_BPWeight As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod35 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_BloodSugar2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Ketones As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod36 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod37 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Gets a new RptProcsDtl only when the procedure fetch returned rows. Unlike the meds
    ''' subreport, it is not given the revision number.
    ''' </summary>
    Friend WithEvents ProcsDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_Bod38 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_VS_Pulse As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod39 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_ReferredBy As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod40 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_VstResults As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod33 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Respirations As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod41 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Ox_Resp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod42 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Ox_Repeat As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Vst_Descrip As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Interventions As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Carbs As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' Repeat temperature from the special readings. Its caption, Label4, is shown only when this
    ''' text is non-empty.
    ''' </summary>
    Friend WithEvents txt_Temp_1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label

    ''' <summary>
    ''' Runs before any data is read. It prepares the pain-scale lookup, turns off the record count,
    ''' stores the revision mode and finally calls InitAllUsers.
    ''' </summary>
    Private Sub RptVisit_Dtl_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Get_Pain_Scale replaces the collection created on the line before. An empty entry is put
        ' at index 0 so a pain level can index the scale directly. Levels from 1 to Count - 1
        ' count as recorded. Example: 10 scale entries give a Count of 11, so levels 1 to 10 are
        ' valid and 0 is not.
        painScl = New Collections.ObjectModel.Collection(Of String)
        painScl = Get_Pain_Scale()
        painScl.Insert(0, "")
        ' Set here, before DataInitialize and the first Detail pass run.
        Me.ShowRecordCount = False
        ' rptno 0 shows only the kept revision of each visit. For meds, special readings,
        ' procedures and interventions, that means only rows with that revision. Any other value
        ' loads every revision of the visit, and that number is passed on to the formatting
        ' helpers and subreports.
        rptno = ReportData.SubReportNo

        ' Called last, so painScl and rptno are already set when it runs.
        InitAllUsers()
    End Sub

    ''' <summary>
    ''' Fills Me.vsts from the query at index 1 of ReportData, keeping one row per visit, then
    ''' creates the collections that each Detail pass clears and reloads. An exception goes to
    ''' Err_Hndler with the cancel flag and this method's label. Any collection assigned after the
    ''' failing step is left unset.
    ''' </summary>
    Private Sub RptVisit_Dtl_DataInitialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Dim sqlStr As String
        Try
            ' Load_col runs this statement below, and every revision row it returns is staged
            ' before duplicates are removed.
            sqlStr = ReportData.GetSQLStatement(1)

            ' lst_vsts is only a staging list. It holds every row as read and is released once the
            ' kept rows are in vsts.
            Dim lst_vsts As New NAV4_DBAcc.Visit_Logs
            ' A new vsts on each DataInitialize call, so visits from an earlier load are not
            ' carried into this list.
            vsts = New NAV4_DBAcc.Visit_Logs
            meds = New NAV4_DBAcc.Visit_Meds

            'load all the visit logs
            lst_vsts.Load_col(sqlStr)

            'Now, just retain the most recent revision records...
            Dim stdAndVst As String
            ' idx is the key's position in idxRec, or -1 when this Student_Key and Visit_No pair
            ' has not been seen yet.
            Dim idx As Integer
            Dim idxRec As New Collections.Generic.List(Of String)
            ' Visits are keyed by Student_Key and Visit_No, for example "12_3". idxRec and vsts
            ' grow together in the same order, so a position in one is the same position in the
            ' other. Only a strictly higher Revision_No replaces the kept row, so with equal
            ' revisions the first row read wins. Example: rows (12,3,rev 0), (12,3,rev 2) and
            ' (12,4,rev 1) leave two entries, rev 2 for "12_3" and rev 1 for "12_4". IndexOf is a
            ' linear search, so the work grows with the square of the row count.
            For Each v As NAV4_DBAcc.Visit_Log In lst_vsts
                ' The underscore keeps keys distinct that would otherwise join to the same digits.
                ' Example: student 1 visit 23 gives "1_23", and student 12 visit 3 gives "12_3".
                stdAndVst = v.Student_Key.ToString & "_"
                stdAndVst &= v.Visit_No.ToString
                idx = idxRec.IndexOf(stdAndVst)
                If idx > -1 Then
                    'found a matching previous record...
                    If v.Revision_No > vsts(idx).Revision_No Then
                        'this record is more recent --> replace the other record.
                        vsts(idx) = v
                    End If
                Else
                    'new record
                    idxRec.Add(stdAndVst)
                    ' New keys get a Copy into a fresh Visit_Log. A replacement at an existing key
                    ' stores v itself.
                    Dim o_vlog As New NAV4_DBAcc.Visit_Log
                    NAV4_DBAcc.Visit_Logs.Copy(v, o_vlog)
                    vsts.Add(o_vlog)
                    ' Setting o_vlog to Nothing only drops the local reference. The copy stays in
                    ' vsts.
                    o_vlog = Nothing
                End If
            Next

            ' Progress is given the visit count after duplicates are removed. Detail_Format later
            ' sets it to the current record index.
            Me.ReportData.callingForm.Progress = vsts.Count
            ' The staging list is emptied and released only after vsts holds the kept rows.
            lst_vsts.Clear()
            lst_vsts = Nothing

            'set up a collection to hold the students' demographic data...
            stdnts = New NAV4_DBAcc.Students

            ' spcl, rpt_vmeds and rpt_vprocs are created once per load. Detail_Format clears and
            ' refills them for each visit instead of creating new ones.
            spcl = New NAV4_DBAcc.Visit_Spcls
            rpt_vmeds = New NAV4_DBAcc.Visit_Meds

            rpt_vprocs = New NAV4_DBAcc.Visit_Procs

            rpt_IHPnns = New NAV4_DBAcc.IHP_NicNocs
            revs = New NAV4_DBAcc.Visit_Reviews
            tIHPs = New NAV4_DBAcc.IHPs
        Catch ex As System.Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptVisit_Dtl:DataInitialize")
        End Try

    End Sub

    ''' <summary>
    ''' Formats the visit at the static counter's position. It works out who the visit is for and
    ''' fills the visit log fields through FmtChgdText. It loads meds, special readings and
    ''' procedures under the rptno revision rule, sets visibility section by section, attaches
    ''' subreports and calls Update_RevTbl. StopReading is set on cancel or once the counter reaches
    ''' the end of Me.vsts.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Static rcd_cnt As Integer = 0
        Dim v As NAV4_DBAcc.Visit_Log
        Dim ix_stud As Integer
        Dim fullName As String
        Dim info As String
        Dim info1 As String
        Dim Nutritional_Info As String
        Dim chgTI As Boolean
        ' This local shadows the Me.vsts field. Me.vsts is the deduplicated visit list, while this
        ' local holds only the revision rows of the current visit, which are passed to
        ' FmtChgdText.
        Dim vsts As NAV4_DBAcc.Visit_Logs
        ' sts_res is a scratch value. It holds fetch results first and later the colon position in
        ' the nurse text.
        Dim sts_res As Integer
        Dim info2 As String
        Dim oximetr As Boolean
        Dim bp As Boolean
        ' iIHP holds the number of IHPs returned for the visit, and only a positive count shows
        ' the IHP line.
        Dim iIHP As Integer

        Try

            ' A cancelled run stops reading without formatting the current visit.
            If Me.Cancelled Then
                Me.StopReading = True
            Else
                ' rcd_cnt is a Static local, so it keeps its value across Format calls on this
                ' report instance and is the index into Me.vsts. The report stops reading once it
                ' passes the last visit.
                If rcd_cnt >= Me.vsts.Count() Then
                    Me.StopReading = True
                Else
                    ' Every visit after the first starts a new page. Setting it on the first
                    ' record too would put a blank page at the front.
                    If rcd_cnt > 0 Then Me.Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.Before

                    ' Progress moves to the zero-based index of the visit being printed. Example:
                    ' the third visit sets it to 2.
                    Me.ReportData.callingForm.Progress = rcd_cnt
                    ' A new local list for each visit, so revision rows from the previous visit
                    ' cannot reach FmtChgdText.
                    vsts = New NAV4_DBAcc.Visit_Logs
                    v = Me.vsts(rcd_cnt)

                    ' Cleared first, so stdnts(0) below belongs to this visit's key.
                    stdnts.Clear()
                    ' Load_col returns how many students matched. 0 means the key is not a
                    ' student, so staff and then Administration are tried next.
                    ix_stud = stdnts.Load_col("Student_Key = " & v.Student_Key.ToString, False)

                    ' These controls are made visible again at the start of every visit. This
                    ' undoes part of the hiding done for an earlier Administration visit. The
                    ' pain, temperature and readings controls are decided again further down
                    ' instead.
                    Me.lbl_Bod8.Visible = True
                    Me.lbl_Bod11.Visible = True
                    Me.lbl_Bod12.Visible = True
                    Me.lbl_Bod17.Visible = True
                    Me.lbl_Bod19.Visible = True
                    Me.lbl_Bod23.Visible = True
                    Me.lbl_Bod37.Visible = True
                    Me.lbl_Bod29.Visible = True
                    Me.txt_Grade.Visible = True
                    Me.MedsDtl.Visible = True
                    Me.txt_Release.Visible = True
                    Me.Label2.Visible = True
                    Me.lbl_Bod9.Text = "Student's Explanation (Subjective)"
                    Me.lbl_Bod10.Text = "Observations (Objective)"

                    ' A positive count means the key matched a student, and only row 0 is used.
                    If ix_stud > 0 Then
                        With stdnts(0)
                            Me.txt_StudentID.Text = .Student_ID
                            Me.lbl_Bod27.Visible = True
                            Me.txt_StudentID.Visible = True
                            Me.lbl_Bod28.Visible = True
                            ' Birth dates before 1/3/1900 are treated as not entered and print
                            ' blank.
                            If .Date_of_Birth < #1/3/1900# Then
                                Me.txt_DOB.Text = ""
                            Else
                                ' The M/d/yy pattern prints month and day without leading zeros
                                ' and a two-digit year.
                                Me.txt_DOB.Text = .Date_of_Birth.ToString("M/d/yy")
                            End If
                            Me.txt_DOB.Visible = True
                            ' The grade is worked out for the visit date, not for today, by taking
                            ' GetGradeOffset of the visit date away from the year the student
                            ' started kindergarten.
                            Me.txt_Grade.Text = NAV4_DBAcc.SharedFns.Convert_Grade(NAV4_DBAcc.SharedFns.Calc_Grade(.Yr_Started_K - GetGradeOffset(Me.vsts(rcd_cnt).Visit_Date)))
                            fullName = .FullName
                        End With
                    Else
                        ' The ID and birth-date rows apply only to students, so they are hidden
                        ' for staff and Administration.
                        Me.lbl_Bod27.Visible = False
                        Me.txt_StudentID.Visible = False
                        Me.lbl_Bod28.Visible = False
                        Me.txt_DOB.Visible = False

                        ' Get_Index returns -1 when the key is not in the full staff list, which
                        ' leads to the Administration check.
                        ix_stud = RptStuf.Teacherlst_All.Get_Index(v.Student_Key)
                        If ix_stud > -1 Then
                            'A staff memeber...school nurse, teacher or other staff
                            fullName = RptStuf.Teacherlst_All(ix_stud).FullName
                            ' For staff, the Grade of the staff record goes through the same
                            ' Convert_Grade used for students.
                            Me.txt_Grade.Text = NAV4_DBAcc.SharedFns.Convert_Grade(RptStuf.Teacherlst_All(ix_stud).Grade)
                            fullName &= " (staff)"
                        Else
                            ' An Administration visit is stored under the school number as its
                            ' Student_Key. That key is also checked further down to skip meds,
                            ' procedures and the medical labels.
                            If v.Student_Key = RptStuf.Lcl_School.School_No Then
                                fullName = "Administration"

                                Me.lbl_Bod5.Visible = False 'pain in
                                Me.lbl_Bod6.Visible = False 'pain out
                                Me.lbl_Bod7.Visible = False 'initial temp
                                Me.Label4.Visible = False   'second temp
                                Me.lbl_Bod8.Visible = False 'release to
                                Me.lbl_Bod11.Visible = False    'flowmeter
                                Me.lbl_Bod12.Visible = False    'glucometer
                                Me.lbl_Bod17.Visible = False    'Medications
                                Me.lbl_Bod18.Visible = False    'IHP header
                                Me.lbl_Bod19.Visible = False    'Vital signs (BP)
                                Me.lbl_Bod23.Visible = False    'oximeter
                                Me.lbl_Bod37.Visible = False    'Procedures
                                Me.lbl_Bod29.Visible = False    'grade
                                Me.txt_Grade.Visible = False    'grade
                                Me.MedsDtl.Visible = False
                                Me.NicNocDtl.Visible = False
                                Me.txt_Release.Visible = False
                                Me.Label2.Visible = False
                                ' These two headings are renamed for Administration visits.
                                ' They are set back to their designer text at the start of each visit.
                                Me.lbl_Bod9.Text = "Task Type"
                                Me.lbl_Bod10.Text = "Tasks & Actions"
                            Else
                                'no longer appears on teachers list
                                fullName = ""
                                ' Only the grade text is cleared. Its caption and box stay visible
                                ' because they were shown at the start of the visit.
                                Me.txt_Grade.Text = ""
                            End If
                        End If
                    End If
                    ' Every branch above assigns fullName, so the name box always gets this
                    ' visit's value.
                    Me.txt_StudentName.Text = fullName

                    'Show the IHP Name
                    tIHPs.Clear()
                    ' Only the first IHP returned is shown, even when several match the visit.
                    iIHP = tIHPs.Get_IHPs(v.Student_Key, v.Visit_No)
                    If iIHP > 0 Then
                        'show the first retrieved IHP Name
                        Me.txt_IHP.Visible = True
                        ' Only the IHP_Name of row 0 is printed, so when several IHPs match, the
                        ' text shows just the first one.
                        txt_IHP.Text = "IHP: " & tIHPs(0).IHP_Name
                    Else
                        Me.txt_IHP.Visible = False
                    End If

                    ' With rptno 0, or when no earlier revision exists, the one kept record is
                    ' enough. Otherwise Get_Log with -1 loads every revision of the visit into the
                    ' local list.
                    If rptno = 0 OrElse v.Revision_No < 1 Then
                        ' Example: rptno 3 with a visit at revision 0 also takes this branch,
                        ' because there is no earlier revision to load.
                        vsts.Clear()
                        vsts.Add(Me.vsts(rcd_cnt))
                    Else
                        ' The status in sts_res is not used. An empty result leaves the local list
                        ' empty, which also skips the impairment check further down.
                        sts_res = vsts.Get_Log(v.Student_Key, v.Visit_No, -1, RptStuf.NA_Globals.DBType, False)
                    End If

                    'retrieve meds and med interventions for this visit...
                    rpt_vmeds.Clear()
                    ' Administration visits load no meds here, so the list stays empty for them
                    ' and no intervention text is built from it.
                    If v.Student_Key <> RptStuf.Lcl_School.School_No Then
                        If rptno = 0 Then
                            sts_res = RptStuf.rpt_vmeds.Get_Meds(v.Student_Key, v.Visit_No, v.Revision_No)
                        Else
                            ' With every revision loaded, all these rows later pass the revision
                            ' filter in FmtInvtervText, and fmt_TN_Lst gets the several-revisions
                            ' flag.
                            sts_res = RptStuf.rpt_vmeds.Get_Meds(v.Student_Key, v.Visit_No)
                        End If
                    End If

                    ' When the nurse text has a colon, the part before it becomes the label. For
                    ' example, "LPN: name" gives the label "LPN:". With no colon, or nothing
                    ' before it, the default designation is used.
                    info = Get_NurseName(v.Admitted_By.Trim()).Trim
                    ' sts_res now holds the position of the first colon, or -1 when there is none.
                    sts_res = info.IndexOf(":"c)
                    If sts_res > -1 Then
                        info1 = info.Substring(0, sts_res).Trim
                    Else
                        info1 = ""
                    End If
                    If info1.Length > 0 Then
                        info = info1
                    Else
                        ' Example: nurse text with no colon, or one that starts with a colon,
                        ' leaves info1 empty and takes the designation from Get_NurseDesig.
                        info = Get_NurseDesig()
                    End If
                    Me.lbl_Bod32.Text = info & ":"

                    ' Each field is formatted from the local revision list. The same painScl is
                    ' passed even for fields that are not pain levels.
                    Me.txt_Date.Text = FmtChgdText(vsts, "Visit_Date", Me.rptno, painScl)
                    ' The nurse box gets the Admitted_By text from the revision rows, while the
                    ' caption above came from Get_NurseName.
                    Me.txt_NurseName.Text = FmtChgdText(vsts, "Admitted_By", Me.rptno, painScl)
                    Me.txt_Contacted.Text = FmtChgdText(vsts, "Contacted", Me.rptno, painScl)
                    Me.txt_TimeIn.Text = FmtChgdText(vsts, "Time_In", Me.rptno, painScl)
                    Me.txt_TimeOut.Text = FmtChgdText(vsts, "Time_Out", Me.rptno, painScl)
                    Me.txt_VType.Text = FmtChgdText(vsts, "Visit_Type", Me.rptno, painScl)
                    Me.txt_Release.Text = FmtChgdText(vsts, "ReleaseTo", Me.rptno, painScl)
                    Me.txt_ReferredBy.Text = FmtChgdText(vsts, "SentFrom", Me.rptno, painScl)
                    Me.txt_VstResults.Text = FmtChgdText(vsts, "VisitResult", Me.rptno, painScl)
                    ' info1 is reused here. The nurse label no longer needs it, because that text
                    ' was already written to lbl_Bod32.
                    info1 = FmtChgdText(vsts, "ShortDescrip", Me.rptno, painScl)
                    ' The template prefix is removed both with and without its trailing space.
                    info = info1.Replace("Template: ", "").Replace("Template:", "")
                    info = StrDeb(info)
                    Me.txt_Vst_Descrip.Text = info

                    info = FmtChgdText(vsts, "Student_Explanation", Me.rptno, painScl)
                    info = SplitSelectionList(info)
                    Me.txt_SubjExp.Text = info

                    ' Nutritional_Info starts as the split Notes text. It is wrapped below, either
                    ' as tasks or with the impairment heading, before it fills txt_ObjExp.
                    Nutritional_Info = SplitSelectionList(FmtChgdText(vsts, "Notes", Me.rptno, painScl))

                    ' For Administration, the visit Notes are the tasks and each med row's
                    ' Interventions are the actions, one per line. Example: Notes "Supplies" plus
                    ' two intervention rows give "Tasks: Supplies", then "Actions: " with the two
                    ' actions on separate lines. Rows with empty interventions are skipped.
                    If v.Student_Key = RptStuf.Lcl_School.School_No Then
                        'retrieve the task/actions information for the Admin
                        meds.Clear()
                        info1 = ""
                        ' This uses the meds field, not rpt_vmeds, and always narrows to the kept
                        ' revision, whatever rptno is.
                        If 0 < meds.Get_Meds(v.Student_Key, v.Visit_No, v.Revision_No) Then
                            For i1 As Integer = 0 To meds.Count - 1
                                info = SplitSelectionList(meds(i1).Interventions.Trim)
                                If info.Length > 0 Then
                                    ' The line break goes only between non-empty entries, so the
                                    ' actions text never starts with a blank line.
                                    If info1.Length > 0 Then info1 &= RptStuf.CRLF
                                    info1 &= info
                                End If
                            Next i1
                        End If
                        ' With no actions the text still ends in "Actions: " with nothing after
                        ' it.
                        Nutritional_Info = "Tasks: " & Nutritional_Info &
                                                RptStuf.CRLF & "Actions: " & info1

                    ElseIf vsts.Count > 0 Then
                        ' vImpAsses is created for each visit only to count assessments. Its rows
                        ' are not used further.
                        Dim vImpAsses As New NAV4_DBAcc.Visit_ImpAsses
                        ' If any impairment assessment exists for the visit, a heading line is put
                        ' in front of the objective notes.
                        If vImpAsses.Get_ImpAssessments(vsts(0).Student_Key, vsts(0).Visit_No) > 0 Then _
                                Nutritional_Info = "Impairment Assessment" & RptStuf.CRLF & Nutritional_Info
                    End If
                    Me.txt_ObjExp.Text = Nutritional_Info
                    ' The interventions text is built before rows with Med_Key < 1 are removed.
                    ' Intervention-only rows therefore still appear in this text but are left out
                    ' of the meds subreport.
                    Me.txt_Interventions.Text = FmtInvtervText(RptStuf.rpt_vmeds, Me.rptno)

                    'Make sure only valid med records are present...
                    For ix_stud = RptStuf.rpt_vmeds.Count - 1 To 0 Step -1
                        ' Walking backward keeps the indexes valid while rows are removed.
                        ' Example: with rows whose Med_Key values are 5, 0 and 7, the row at index
                        ' 1 is removed and 7 moves to index 1.
                        If RptStuf.rpt_vmeds(ix_stud).Med_Key < 1 Then RptStuf.rpt_vmeds.RemoveAt(ix_stud)
                    Next

                    chgTI = False
                    ' chgTI records that pain or temperature data exists. This keeps that row
                    ' visible even when the visit has no special readings.
                    If v.Pain_Level_In > 0 AndAlso v.Pain_Level_In < Me.painScl.Count Then
                        chgTI = True
                        ' The caption shows only for a visit that is not Administration and whose
                        ' level is inside the scale. Example: with a Count of 11, level 10 shows
                        ' it and level 11 hides it.
                        Me.lbl_Bod5.Visible = (v.Student_Key <> RptStuf.Lcl_School.School_No)
                    Else
                        Me.lbl_Bod5.Visible = False
                    End If
                    ' The text is filled even when the caption is hidden. Whether the box shows is
                    ' settled after the temperature step.
                    Me.txt_PainIn.Text = FmtChgdText(vsts, "Pain_Level_In", Me.rptno, painScl)

                    If v.Pain_Level_Out > 0 AndAlso v.Pain_Level_Out < Me.painScl.Count Then
                        chgTI = True
                        Me.lbl_Bod6.Visible = (v.Student_Key <> RptStuf.Lcl_School.School_No)
                    Else
                        Me.lbl_Bod6.Visible = False
                    End If
                    Me.txt_PainOut.Text = FmtChgdText(vsts, "Pain_Level_Out", Me.rptno, painScl)

                    ' Cleared before either fetch, so readings from the previous visit do not
                    ' remain.
                    spcl.Clear()
                    If rptno = 0 Then
                        ' The special-readings fetch is narrowed by revision here. Rows from other
                        ' revisions are still removed so that only the kept revision prints.
                        ix_stud = spcl.Get_Spcls(v.Student_Key, v.Visit_No, v.Revision_No)
                        'trim the list to match the revision number of the visit log
                        For i1 As Integer = Me.spcl.Count - 1 To 0 Step -1
                            If Me.spcl(i1).Revision_No <> v.Revision_No Then
                                Me.spcl.RemoveAt(i1)
                            End If
                        Next i1
                    Else
                        ' Here the readings of every revision are kept and passed to each
                        ' FmtChgdText call below.
                        ix_stud = spcl.Get_Spcls(v.Student_Key, v.Visit_No)
                    End If


                    ' This call takes a section name and a reading key. An empty result means the
                    ' readings hold no initial temperature.
                    info2 = FmtChgdText(spcl, "Blood Pressure", "VitalSigns:Temperature", Me.rptno)
                    If info2.Trim.Length = 0 Then
                        ' If no temperature is in the special readings, the visit's own
                        ' Temperature is used, but only above 60. Values of 60 or less count as
                        ' not taken. Example: 98.6 prints "98.6" and 99 prints "99.0".
                        If v.Temperature > 60 Then info2 = v.Temperature.ToString("#00.0")
                    End If
                    ' Administration is detected here by the name already written to the page, not
                    ' by the key.
                    If info2.Length > 0 AndAlso Me.txt_StudentName.Text <> "Administration" Then
                        ' A temperature also counts as pain-or-temperature data for the hiding
                        ' rule below.
                        chgTI = True
                        Me.lbl_Bod7.Visible = True
                        Me.txt_Temp_0.Visible = True
                    End If
                    ' The text is set even for Administration. The caption and box are turned on
                    ' only in the branch above.
                    Me.txt_Temp_0.Text = info2
                    ' These three boxes are shown again on every visit. They are hidden just below
                    ' only when there are no readings and chgTI is false.
                    Me.txt_PainIn.Visible = True
                    Me.txt_PainOut.Visible = True
                    Me.txt_Temp_1.Visible = True

                    ' ix_stud now holds the count of special-reading rows. At 0 every asthma,
                    ' diabetes, vital-sign and oximeter control is hidden. Pain and temperature
                    ' are hidden only when chgTI is also false.
                    If ix_stud = 0 Then
                        'If no special data exists for this visit, clear the table
                        If Not chgTI Then
                            Me.lbl_Bod5.Visible = False
                            Me.txt_PainIn.Visible = False
                            Me.lbl_Bod6.Visible = False
                            Me.txt_PainOut.Visible = False
                            Me.lbl_Bod7.Visible = False
                            Me.Label4.Visible = False
                            Me.txt_Temp_0.Visible = False
                            Me.txt_Temp_1.Visible = False
                        End If
                        ' Without readings these rows are hidden whatever chgTI says.
                        Me.txt_PFPre.Visible = False
                        Me.txt_PFPost.Visible = False
                        Me.txt_FlowNotes.Visible = False
                        Me.txt_BloodSugar1.Visible = False
                        Me.txt_BloodSugar2.Visible = False
                        Me.txt_Carbs.Visible = False
                        Me.txt_Ketones.Visible = False
                        Me.txt_Notes.Visible = False
                        Me.txt_Systolic.Visible = False
                        Me.txt_Respirations.Visible = False
                        Me.txt_BPWeight.Visible = False
                        Me.txt_BPNotes.Visible = False
                        Me.txt_Pulse.Visible = False
                        Me.lbl_Bod38.Visible = False
                        Me.txt_VS_Pulse.Visible = False
                        Me.txt_Oximeter.Visible = False
                        Me.txt_POxNotes.Visible = False
                        Me.lbl_Bod13.Visible = False
                        Me.lbl_Bod14.Visible = False
                        Me.Label3.Visible = False
                        Me.lbl_Bod35.Visible = False
                        Me.lbl_Bod36.Visible = False
                        Me.lbl_Bod15.Visible = False
                        Me.lbl_Bod16.Visible = False
                        Me.lbl_Bod20.Visible = False
                        Me.lbl_Bod22.Visible = False
                        Me.lbl_Bod24.Visible = False
                        Me.lbl_Bod25.Visible = False
                        Me.lbl_Bod26.Visible = False
                        Me.lbl_bod31.Visible = False
                        Me.lbl_Bod33.Visible = False
                        Me.lbl_Bod34.Visible = False
                        Me.lbl_Bod41.Visible = False
                        Me.txt_Ox_Resp.Visible = False
                        Me.lbl_Bod42.Visible = False
                        Me.txt_Ox_Repeat.Visible = False
                    Else
                        ' info is a four-character flag string. Position 0 is asthma, 1 is
                        ' diabetes, 2 is vital signs and 3 is pulse oximetry. An "X" marks a
                        ' section with any data. Example: "X X " shows the asthma and vital-signs
                        ' rows and hides the others.
                        info = "    "

                        ' Both values come from the Asthma section. Any non-empty result sets flag
                        ' position 0 below.
                        Me.txt_PFPre.Text = FmtChgdText(spcl, "Asthma", "Flow:Pre", Me.rptno)
                        Me.txt_PFPost.Text = FmtChgdText(spcl, "Asthma", "Flow:Post", Me.rptno)
                        Me.lbl_Bod15.Visible = (Me.txt_PFPost.Text.Length > 0)    'Notes:

                        Me.txt_FlowNotes.Text = FmtChgdText(spcl, "Asthma", "Flow:Notes", Me.rptno)
                        Me.lbl_bod31.Visible = (Me.txt_FlowNotes.Text.Length > 0)    'Notes:

                        'If there is any flowmeter data show it...
                        If Me.txt_PFPre.Text.Length > 0 OrElse Me.txt_PFPost.Text.Length > 0 OrElse
                                Me.txt_FlowNotes.Text.Length > 0 Then _
                                info = RepChar(info, 0, "X"c)

                        Me.txt_BloodSugar1.Text = FmtChgdText(spcl, "Diabetes", "Gluco:Init", Me.rptno)
                        Me.txt_BloodSugar2.Text = FmtChgdText(spcl, "Diabetes", "Gluco:Repeat", Me.rptno)
                        ' The "(repeat):" caption for blood sugar shows only when a repeat value
                        ' exists.
                        Me.lbl_Bod36.Visible = (Me.txt_BloodSugar2.Text.Length > 0) ' "(repeat):"
                        Me.txt_Ketones.Text = FmtChgdText(spcl, "Diabetes", "Gluco:Ketones", Me.rptno)
                        Me.txt_Carbs.Text = FmtChgdText(spcl, "Diabetes", "Gluco:Carbs", Me.rptno)
                        Me.txt_Notes.Text = FmtChgdText(spcl, "Diabetes", "Gluco:Notes", Me.rptno)
                        Me.lbl_Bod16.Visible = (Me.txt_Notes.Text.Length > 0) 'Notes
                        ' Carbs counts toward the diabetes flag as well, so a carbs value alone
                        ' shows the whole diabetes row.
                        If Me.txt_BloodSugar1.Text.Length > 0 OrElse Me.txt_BloodSugar2.Text.Length > 0 OrElse
                                Me.txt_Ketones.Text.Length > 0 OrElse Me.txt_Notes.Text.Length > 0 OrElse
                                Me.txt_Carbs.Text.Length > 0 Then _
                            info = RepChar(info, 1, "X"c)

                        Me.txt_Temp_1.Text = FmtChgdText(spcl, "Blood Pressure", "VitalSigns:Temperature2", Me.rptno)
                        ' The repeat-temperature caption follows whether a second reading exists.
                        Me.Label4.Visible = (Me.txt_Temp_1.Text.Length > 0)

                        ' txt_Systolic gets the whole BP reading text from the vital-signs
                        ' section.
                        Me.txt_Systolic.Text = FmtChgdText(spcl, "Blood Pressure", "VitalSigns:BP", Me.rptno)
                        Me.txt_VS_Pulse.Text = FmtChgdText(spcl, "Blood Pressure", "VitalSigns:Pulse", Me.rptno)
                        Me.txt_BPWeight.Text = FmtChgdText(spcl, "Blood Pressure", "VitalSigns:Weight", Me.rptno)
                        Me.txt_Respirations.Text = FmtChgdText(spcl, "Blood Pressure", "VitalSigns:Respirations", Me.rptno)
                        Me.txt_BPNotes.Text = FmtChgdText(spcl, "Blood Pressure", "VitalSigns:Notes", Me.rptno)
                        Me.lbl_Bod22.Visible = (Me.txt_BPNotes.Text.Length > 0)   'Notes:
                        'Verify if any BP information has been entered...
                        If Me.txt_Systolic.Text.Length > 0 OrElse Me.txt_VS_Pulse.Text.Length > 0 OrElse
                                Me.txt_BPWeight.Text.Length > 0 OrElse Me.txt_Respirations.Text.Length > 0 OrElse
                                Me.txt_BPNotes.Text.Length > 0 Then _
                                    info = RepChar(info, 2, "X"c)

                        Me.txt_Pulse.Text = FmtChgdText(spcl, "Pulse Ox", "Oxi:Pulse", Me.rptno)
                        ' Example: only an initial oximeter value sets flag position 3, which
                        ' shows the oximeter and pulse rows and also the respirations row.
                        Me.txt_Oximeter.Text = FmtChgdText(spcl, "Pulse Ox", "Oxi:init", Me.rptno)
                        Me.txt_Ox_Repeat.Text = FmtChgdText(spcl, "Pulse Ox", "Oxi:Repeat", Me.rptno)
                        Me.lbl_Bod42.Visible = (Me.txt_Ox_Repeat.Text.Length > 0)     '(repeat):
                        Me.txt_Ox_Resp.Text = FmtChgdText(spcl, "Pulse Ox", "Oxi:Respirations", Me.rptno)
                        Me.txt_POxNotes.Text = FmtChgdText(spcl, "Pulse Ox", "Oxi:Notes", Me.rptno)
                        Me.lbl_Bod26.Visible = (Me.txt_POxNotes.Text.Length > 0)  'Notes:
                        'Verify if any Pulse Ox information has been entered...
                        If Me.txt_Pulse.Text.Length > 0 OrElse Me.txt_Oximeter.Text.Length > 0 OrElse
                                Me.txt_Ox_Repeat.Text.Length > 0 OrElse Me.txt_Ox_Resp.Text.Length > 0 OrElse
                                Me.txt_POxNotes.Text.Length > 0 Then _
                                info = RepChar(info, 3, "X"c)

                        ' oximetr is reused as the flag for each section in turn. Only the last
                        ' assignment stands for the pulse-oximeter section.
                        oximetr = (info.Substring(0, 1) <> " ")
                        ' Position 0 drives the asthma values and their caption lbl_Bod13. The
                        ' captions lbl_Bod15 and lbl_bod31 were already set from their own text.
                        Me.txt_PFPre.Visible = oximetr
                        Me.txt_PFPost.Visible = oximetr
                        Me.txt_FlowNotes.Visible = oximetr
                        Me.lbl_Bod13.Visible = oximetr
                        ' Position 1 drives the diabetes values and the blood-sugar, carbs and
                        ' ketones captions.
                        oximetr = (info.Substring(1, 1) <> " ")
                        Me.txt_BloodSugar1.Visible = oximetr
                        Me.txt_BloodSugar2.Visible = oximetr
                        Me.txt_Ketones.Visible = oximetr
                        Me.txt_Notes.Visible = oximetr
                        Me.lbl_Bod14.Visible = oximetr
                        Me.Label3.Visible = oximetr
                        Me.lbl_Bod35.Visible = oximetr
                        ' bp takes position 2, and oximetr is reassigned to position 3 before
                        ' either is applied. Example: info "  XX" makes both true.
                        bp = (info.Substring(2, 1) <> " ")
                        oximetr = (info.Substring(3, 1) <> " ")
                        Me.txt_Systolic.Visible = bp
                        Me.txt_BPWeight.Visible = bp
                        Me.txt_BPNotes.Visible = bp
                        Me.lbl_Bod20.Visible = bp
                        Me.lbl_Bod34.Visible = bp
                        Me.lbl_Bod38.Visible = bp     'Pulse
                        ' The respirations row is shown for either the vital-signs section or the
                        ' oximeter section.
                        Me.txt_Respirations.Visible = bp OrElse oximetr
                        Me.lbl_Bod33.Visible = bp OrElse oximetr
                        ' The outer oximeter caption lbl_Bod23 is not changed here. It was shown
                        ' at the start of the visit and is hidden only for Administration.
                        Me.txt_Oximeter.Visible = oximetr
                        Me.txt_POxNotes.Visible = oximetr
                        Me.lbl_Bod25.Visible = oximetr
                        Me.lbl_Bod41.Visible = oximetr
                        Me.txt_Pulse.Visible = oximetr
                        Me.lbl_Bod24.Visible = oximetr
                    End If  'If ix_stud = 0

                    ' Subreports are attached only for visits that are not Administration.
                    ' Administration clears both in the Else branch.
                    If v.Student_Key <> RptStuf.Lcl_School.School_No Then
                        ' Only the first row is checked, and it is still in position 0 after the
                        ' invalid rows were removed above. An empty list or a first row without a
                        ' med leaves the subreport empty.
                        If RptStuf.rpt_vmeds.Count > 0 AndAlso RptStuf.rpt_vmeds(0).Med_Key > 0 Then
                            ' A new subreport instance is created for each visit and given the
                            ' same revision mode as this report.
                            Dim srpt As New RptMedsDtl
                            ' Report_No is set before the subreport is assigned, so it is already
                            ' in place when the subreport runs.
                            srpt.Report_No = Me.rptno
                            Me.MedsDtl.Report = srpt
                        Else
                            ' Clearing the report keeps the previous visit's meds subreport from
                            ' printing again for this visit.
                            Me.MedsDtl.Report = Nothing
                        End If

                        ' Cleared before loading, so the count below is for this visit only.
                        RptStuf.rpt_vprocs.Clear()
                        ' Procedures follow the same revision rule as meds and special readings.
                        If rptno = 0 Then
                            ix_stud = RptStuf.rpt_vprocs.Get_Procs(v.Student_Key, v.Visit_No, v.Revision_No)
                        Else
                            ix_stud = RptStuf.rpt_vprocs.Get_Procs(v.Student_Key, v.Visit_No)
                        End If

                        If ix_stud > 0 Then
                            ' A new RptProcsDtl for each visit that has procedures. It gets no
                            ' revision number, unlike RptMedsDtl.
                            Me.ProcsDtl.Report = New RptProcsDtl
                        Else
                            Me.ProcsDtl.Report = Nothing
                        End If
                    Else
                        Me.MedsDtl.Report = Nothing
                        Me.ProcsDtl.Report = Nothing
                    End If

                    ' Called after the controls are filled, for every visit that reaches this
                    ' point, Administration included.
                    Update_RevTbl(v.Student_Key, v.Visit_No, v.School_No, Me.ReportData)


                    ' Clearing v only drops the local reference. The visit stays in Me.vsts.
                    v = Nothing

                End If  'If rcd_cnt >= Me.vsts.Count()
            End If  'Me.Cancelled

            ' The counter advances even when the report was cancelled. The check after it stops
            ' reading straight after the last visit, so no extra empty Format pass follows.
            rcd_cnt += 1
            ' Example: with 3 visits, the pass for index 2 raises rcd_cnt to 3 and sets
            ' StopReading.
            If rcd_cnt >= Me.vsts.Count() Then Me.StopReading = True


    Catch ex As System.Exception
        ' If the exception comes before the increment, rcd_cnt is not advanced for that pass.
        Err_Hndler(ex, ReportData.UserCancelled, "RptVisit_Dtl:Format")
    End Try
    End Sub

    ''' <summary>
    ''' Builds the interventions text from the med rows. With rptNo 0 only rows at the highest
    ''' revision present are used. Otherwise every row is used, and fmt_TN_Lst is told to handle
    ''' several revisions. Example: rows at revisions 0, 1 and 1 with rptNo 0 use only the two
    ''' revision-1 rows.
    ''' </summary>
    Public Function FmtInvtervText(ByRef vMeds As NAV4_DBAcc.Visit_Meds, ByVal rptNo As Integer) As String
        ' i1 is shared by both loops. The first loop runs only when rptNo is 0.
        Dim i1 As Integer
        Dim t_info As String
        ' tNums pairs each piece of intervention text with its revision number for fmt_TN_Lst.
        Dim tNums As New Generic.List(Of NAV4_DBAcc.TxtNum)
        ' -1 is below any Revision_No of 0 or more, so the first such row raises it.
        Dim med_rev As Integer = -1

        If rptNo = 0 Then
            'detemine the most recent revision
            For i1 = 0 To vMeds.Count - 1
                ' Example: rows at revisions 0, 2 and 1 leave med_rev at 2.
                If med_rev < vMeds(i1).Revision_No Then _
                    med_rev = vMeds(i1).Revision_No
            Next
        End If

        For i1 = 0 To vMeds.Count - 1
            With vMeds(i1)
                ' t_info is reset for each row, though only rows that pass the test below are
                ' added.
                t_info = ""
                ' med_rev stays -1 when every revision is wanted or when the list is empty. In
                ' both cases every row passes this test.
                If med_rev = -1 OrElse med_rev = .Revision_No Then
                    ' Starred text is removed before the selection list is split, and each piece
                    ' of text is kept with its revision number.
                    t_info = SplitSelectionList(RemoveStarredText(.Interventions).Trim)
                    ' Rows whose text is empty after trimming are still added with their revision.
                    tNums.Add(New NAV4_DBAcc.TxtNum(t_info, .Revision_No))
                End If
            End With
        Next i1


        ' The second argument is True for every rptNo other than 0, which matches the case where
        ' med_rev stayed -1 and every row was kept.
        Return fmt_TN_Lst(tNums, rptNo <> 0)

    End Function

End Class
