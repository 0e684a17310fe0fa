Option Compare Text
Imports NAV4_DBAcc

''' <summary>
''' Summary description for rptVisit_Mid.
''' </summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class RptVisit_Mid
    Inherits NABaseRpt

    ''' <summary>
    ''' Component container that Dispose releases. The null check there lets it stay Nothing.
    ''' </summary>
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' Student lookup reused on every Detail pass. It is cleared and reloaded for each visit's
    ''' Student_Key, so it only ever describes the visit being formatted. It is created in
    ''' DataInitialize, which must run before Detail_Format.
    ''' </summary>
    Private stdnts As Students
    ''' <summary>
    ''' Medication rows for the current visit. Like vst_procs and vst_spcls, it is created in
    ''' DataInitialize and cleared before each per-visit load, so one visit's entries never carry
    ''' into the next.
    ''' </summary>
    Private vst_meds As Visit_Meds
    Private vst_procs As Visit_Procs
    Private vst_spcls As Visit_Spcls
    ''' <summary>
    ''' Set once in DataInitialize from SharedFns.Get_RecentStartDate. Detail_Format compares each
    ''' visit date against it to decide whether the teacher column is filled.
    ''' </summary>
    Private thisYrsStartDate As Date

    ''' <summary>
    ''' Only builds the layout. Visit data is loaded later, when the report raises DataInitialize.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The owned container is released only when disposing is True. The base class is called on
    ''' both paths, so its own cleanup is never skipped.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            If Not (ARcomponents Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)

    End Sub


    ' NOTE: The following procedure is required by the ActiveReports Designer
    ' It can be modified using the ActiveReports Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptVisit_Mid))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_TimeIn = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_TimeOut = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_ReleasedTo = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Teacher = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Subjective = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Objective = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Interv = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Grade = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Temp = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Type = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Hdr13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Descrip = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.lbl_FtNote = New GrapeCity.ActiveReports.SectionReportModel.Label()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_TimeIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_TimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_ReleasedTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Teacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Subjective, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Objective, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Interv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Temp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Descrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_FtNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lin_Header2, Me.lbl_Hdr12, Me.lbl_Hdr11})
        Me.PageHeader.Height = 1.145833!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Height = 0.3125!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "ddo-char-set: 0; vertical-align: bottom; "
        Me.lbl_Hdr1.Text = "Name / ID / DOB"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 1.75!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Height = 0.3125!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 1.875!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "ddo-char-set: 0; vertical-align: bottom; "
        Me.lbl_Hdr2.Text = "Type"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 0.5!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Height = 0.3125!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 2.4375!
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr3.Text = "Date"
        Me.lbl_Hdr3.Top = 0.8125!
        Me.lbl_Hdr3.Width = 0.625!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Height = 0.375!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 3.1875!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr4.Text = "Time In"
        Me.lbl_Hdr4.Top = 0.75!
        Me.lbl_Hdr4.Width = 0.4375!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Height = 0.375!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 3.75!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr5.Text = "Time Out"
        Me.lbl_Hdr5.Top = 0.75!
        Me.lbl_Hdr5.Width = 0.5!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Height = 0.375!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.875!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr6.Text = "Released To"
        Me.lbl_Hdr6.Top = 0.75!
        Me.lbl_Hdr6.Width = 0.75!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Height = 0.3125!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 6.1875!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "ddo-char-set: 0; text-align: center; vertical-align: bottom; "
        Me.lbl_Hdr7.Text = "Teacher"
        Me.lbl_Hdr7.Top = 0.8125!
        Me.lbl_Hdr7.Width = 1.25!
        '
        'lin_Header2
        '
        Me.lin_Header2.Border.BottomColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.LeftColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.RightColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.TopColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Height = 0.0!
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.125!
        Me.lin_Header2.Width = 7.375!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.4375!
        Me.lin_Header2.Y1 = 1.125!
        Me.lin_Header2.Y2 = 1.125!
        '
        'lbl_Hdr12
        '
        Me.lbl_Hdr12.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr12.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr12.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr12.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr12.Height = 0.3125!
        Me.lbl_Hdr12.HyperLink = Nothing
        Me.lbl_Hdr12.Left = 5.6875!
        Me.lbl_Hdr12.Name = "lbl_Hdr12"
        Me.lbl_Hdr12.Style = "ddo-char-set: 0; text-align: right; vertical-align: bottom; "
        Me.lbl_Hdr12.Text = "Grade"
        Me.lbl_Hdr12.Top = 0.8125!
        Me.lbl_Hdr12.Width = 0.5!
        '
        'lbl_Hdr11
        '
        Me.lbl_Hdr11.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr11.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr11.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr11.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr11.Height = 0.3125!
        Me.lbl_Hdr11.HyperLink = Nothing
        Me.lbl_Hdr11.Left = 4.3125!
        Me.lbl_Hdr11.Name = "lbl_Hdr11"
        Me.lbl_Hdr11.Style = "ddo-char-set: 0; text-align: right; vertical-align: bottom; "
        Me.lbl_Hdr11.Text = "Temp."
        Me.lbl_Hdr11.Top = 0.8125!
        Me.lbl_Hdr11.Width = 0.5!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Date, Me.lbl_TimeIn, Me.lbl_TimeOut, Me.lbl_ReleasedTo, Me.txt_Teacher, Me.txt_StudName, Me.lbl_Hdr8, Me.lbl_Hdr9, Me.lbl_Hdr10, Me.txt_Subjective, Me.txt_Objective, Me.txt_Interv, Me.lbl_Grade, Me.lbl_Temp, Me.txt_Type, Me.lbl_Hdr13, Me.txt_Descrip})
        Me.Detail.Height = 1.166667!
        Me.Detail.Name = "Detail"
        '
        'txt_Date
        '
        Me.txt_Date.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Date.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Date.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Date.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Date.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Height = 0.1875!
        Me.txt_Date.HyperLink = Nothing
        Me.txt_Date.Left = 2.4375!
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Style = "ddo-char-set: 0; text-align: right; "
        Me.txt_Date.Text = Nothing
        Me.txt_Date.Top = 0.0625!
        Me.txt_Date.Width = 0.625!
        '
        'lbl_TimeIn
        '
        Me.lbl_TimeIn.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_TimeIn.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_TimeIn.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_TimeIn.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_TimeIn.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_TimeIn.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_TimeIn.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_TimeIn.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_TimeIn.Height = 0.1875!
        Me.lbl_TimeIn.HyperLink = Nothing
        Me.lbl_TimeIn.Left = 3.125!
        Me.lbl_TimeIn.MultiLine = False
        Me.lbl_TimeIn.Name = "lbl_TimeIn"
        Me.lbl_TimeIn.Style = "ddo-char-set: 0; text-align: center; "
        Me.lbl_TimeIn.Text = Nothing
        Me.lbl_TimeIn.Top = 0.0625!
        Me.lbl_TimeIn.Width = 0.5625!
        '
        'lbl_TimeOut
        '
        Me.lbl_TimeOut.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_TimeOut.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_TimeOut.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_TimeOut.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_TimeOut.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_TimeOut.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_TimeOut.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_TimeOut.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_TimeOut.Height = 0.1875!
        Me.lbl_TimeOut.HyperLink = Nothing
        Me.lbl_TimeOut.Left = 3.6875!
        Me.lbl_TimeOut.MultiLine = False
        Me.lbl_TimeOut.Name = "lbl_TimeOut"
        Me.lbl_TimeOut.Style = "ddo-char-set: 0; text-align: center; "
        Me.lbl_TimeOut.Text = Nothing
        Me.lbl_TimeOut.Top = 0.0625!
        Me.lbl_TimeOut.Width = 0.625!
        '
        'lbl_ReleasedTo
        '
        Me.lbl_ReleasedTo.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_ReleasedTo.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_ReleasedTo.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_ReleasedTo.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_ReleasedTo.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_ReleasedTo.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_ReleasedTo.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_ReleasedTo.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_ReleasedTo.Height = 0.1875!
        Me.lbl_ReleasedTo.HyperLink = Nothing
        Me.lbl_ReleasedTo.Left = 4.8125!
        Me.lbl_ReleasedTo.Name = "lbl_ReleasedTo"
        Me.lbl_ReleasedTo.Style = "ddo-char-set: 0; text-align: center; "
        Me.lbl_ReleasedTo.Text = Nothing
        Me.lbl_ReleasedTo.Top = 0.0625!
        Me.lbl_ReleasedTo.Width = 0.875!
        '
        'txt_Teacher
        '
        Me.txt_Teacher.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Teacher.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Teacher.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Teacher.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Teacher.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Teacher.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Teacher.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Teacher.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Teacher.Height = 0.1875!
        Me.txt_Teacher.Left = 6.25!
        Me.txt_Teacher.Name = "txt_Teacher"
        Me.txt_Teacher.Style = "ddo-char-set: 0; "
        Me.txt_Teacher.Text = Nothing
        Me.txt_Teacher.Top = 0.0625!
        Me.txt_Teacher.Width = 1.1875!
        '
        'txt_StudName
        '
        Me.txt_StudName.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_StudName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudName.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_StudName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudName.Border.RightColor = System.Drawing.Color.Black
        Me.txt_StudName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudName.Border.TopColor = System.Drawing.Color.Black
        Me.txt_StudName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudName.Height = 0.1875!
        Me.txt_StudName.Left = 0.0625!
        Me.txt_StudName.Name = "txt_StudName"
        Me.txt_StudName.Style = "ddo-char-set: 0; font-weight: bold; "
        Me.txt_StudName.Text = Nothing
        Me.txt_StudName.Top = 0.0625!
        Me.txt_StudName.Width = 1.75!
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Height = 0.1875!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 0.125!
        Me.lbl_Hdr8.MultiLine = False
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "ddo-char-set: 0; text-align: right; "
        Me.lbl_Hdr8.Text = "Subjective:"
        Me.lbl_Hdr8.Top = 0.5625!
        Me.lbl_Hdr8.Width = 1.0!
        '
        'lbl_Hdr9
        '
        Me.lbl_Hdr9.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr9.Height = 0.1875!
        Me.lbl_Hdr9.HyperLink = Nothing
        Me.lbl_Hdr9.Left = 0.0!
        Me.lbl_Hdr9.MultiLine = False
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Style = "ddo-char-set: 0; text-align: right; "
        Me.lbl_Hdr9.Text = "Objective ():"
        Me.lbl_Hdr9.Top = 0.75!
        Me.lbl_Hdr9.Width = 1.125!
        '
        'lbl_Hdr10
        '
        Me.lbl_Hdr10.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr10.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr10.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr10.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr10.Height = 0.1875!
        Me.lbl_Hdr10.HyperLink = Nothing
        Me.lbl_Hdr10.Left = 0.0!
        Me.lbl_Hdr10.MultiLine = False
        Me.lbl_Hdr10.Name = "lbl_Hdr10"
        Me.lbl_Hdr10.Style = "ddo-char-set: 0; text-align: right; "
        Me.lbl_Hdr10.Text = "Interventions:"
        Me.lbl_Hdr10.Top = 0.9375!
        Me.lbl_Hdr10.Width = 1.125!
        '
        'txt_Subjective
        '
        Me.txt_Subjective.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Subjective.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Subjective.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Subjective.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Subjective.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Subjective.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Subjective.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Subjective.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Subjective.CanShrink = True
        Me.txt_Subjective.Height = 0.1875!
        Me.txt_Subjective.Left = 1.1875!
        Me.txt_Subjective.Name = "txt_Subjective"
        Me.txt_Subjective.Style = "ddo-char-set: 0; "
        Me.txt_Subjective.Text = Nothing
        Me.txt_Subjective.Top = 0.5625!
        Me.txt_Subjective.Width = 6.25!
        '
        'txt_Objective
        '
        Me.txt_Objective.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Objective.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Objective.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Objective.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Objective.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Objective.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Objective.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Objective.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Objective.CanShrink = True
        Me.txt_Objective.Height = 0.1875!
        Me.txt_Objective.Left = 1.1875!
        Me.txt_Objective.Name = "txt_Objective"
        Me.txt_Objective.Style = "ddo-char-set: 0; "
        Me.txt_Objective.Text = Nothing
        Me.txt_Objective.Top = 0.75!
        Me.txt_Objective.Width = 6.25!
        '
        'txt_Interv
        '
        Me.txt_Interv.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Interv.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Interv.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Interv.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Interv.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Interv.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Interv.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Interv.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Interv.CanShrink = True
        Me.txt_Interv.Height = 0.1875!
        Me.txt_Interv.Left = 1.1875!
        Me.txt_Interv.Name = "txt_Interv"
        Me.txt_Interv.Style = "ddo-char-set: 0; "
        Me.txt_Interv.Text = Nothing
        Me.txt_Interv.Top = 0.9375!
        Me.txt_Interv.Width = 6.25!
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
        Me.lbl_Grade.Left = 5.6875!
        Me.lbl_Grade.MultiLine = False
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Style = "ddo-char-set: 0; text-align: center; "
        Me.lbl_Grade.Text = Nothing
        Me.lbl_Grade.Top = 0.0625!
        Me.lbl_Grade.Width = 0.5!
        '
        'lbl_Temp
        '
        Me.lbl_Temp.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Temp.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Temp.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Temp.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Temp.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Temp.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Temp.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Temp.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Temp.Height = 0.1875!
        Me.lbl_Temp.HyperLink = Nothing
        Me.lbl_Temp.Left = 4.3125!
        Me.lbl_Temp.MultiLine = False
        Me.lbl_Temp.Name = "lbl_Temp"
        Me.lbl_Temp.Style = "ddo-char-set: 0; text-align: center; "
        Me.lbl_Temp.Text = Nothing
        Me.lbl_Temp.Top = 0.0625!
        Me.lbl_Temp.Width = 0.5!
        '
        'txt_Type
        '
        Me.txt_Type.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Type.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Type.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Type.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Type.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Type.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Type.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Type.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Type.Height = 0.1875!
        Me.txt_Type.Left = 1.875!
        Me.txt_Type.Name = "txt_Type"
        Me.txt_Type.Style = "ddo-char-set: 0; font-weight: bold; "
        Me.txt_Type.Text = Nothing
        Me.txt_Type.Top = 0.0625!
        Me.txt_Type.Width = 0.5!
        '
        'lbl_Hdr13
        '
        Me.lbl_Hdr13.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr13.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr13.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr13.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr13.Height = 0.1875!
        Me.lbl_Hdr13.HyperLink = Nothing
        Me.lbl_Hdr13.Left = 0.125!
        Me.lbl_Hdr13.MultiLine = False
        Me.lbl_Hdr13.Name = "lbl_Hdr13"
        Me.lbl_Hdr13.Style = "ddo-char-set: 0; text-align: right; "
        Me.lbl_Hdr13.Text = "Description:"
        Me.lbl_Hdr13.Top = 0.3125!
        Me.lbl_Hdr13.Width = 1.0!
        '
        'txt_Descrip
        '
        Me.txt_Descrip.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Height = 0.1875!
        Me.txt_Descrip.Left = 1.1875!
        Me.txt_Descrip.Name = "txt_Descrip"
        Me.txt_Descrip.Style = "ddo-char-set: 0; font-weight: normal; font-size: 9.75pt; "
        Me.txt_Descrip.Text = Nothing
        Me.txt_Descrip.Top = 0.3125!
        Me.txt_Descrip.Width = 6.25!
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_FtNote})
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'lbl_FtNote
        '
        Me.lbl_FtNote.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_FtNote.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_FtNote.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_FtNote.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_FtNote.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_FtNote.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_FtNote.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_FtNote.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_FtNote.Height = 0.1875!
        Me.lbl_FtNote.HyperLink = Nothing
        Me.lbl_FtNote.Left = 2.5!
        Me.lbl_FtNote.MultiLine = False
        Me.lbl_FtNote.Name = "lbl_FtNote"
        Me.lbl_FtNote.Style = "ddo-char-set: 0; text-align: center; "
        Me.lbl_FtNote.Text = "* = Date last changed"
        Me.lbl_FtNote.Top = 0.0625!
        Me.lbl_FtNote.Width = 1.6875!
        '
        'RptVisit_Mid
        '
        Me.MasterReport = False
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
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
                    "nt-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_TimeIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_TimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_ReleasedTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Teacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Subjective, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Objective, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Interv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Temp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Descrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_FtNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' The sections are declared WithEvents so that Detail_Format can bind to Detail.Format through
    ''' its Handles clause.
    ''' </summary>
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr11 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Receives the visit date, plus a second "&gt;" line with the last-changed date for revised
    ''' visits. This is what the footer note explains.
    ''' </summary>
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_TimeIn As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_TimeOut As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_ReleasedTo As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Teacher As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr10 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Its designer text is replaced on every record with the admitting name, so the value set in
    ''' InitializeComponent is only shown at design time.
    ''' </summary>
    Friend WithEvents lbl_Hdr13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Subjective As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Objective As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Interv As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Grade As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Temp As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_FtNote As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Type As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Descrip As GrapeCity.ActiveReports.SectionReportModel.TextBox

    ''' <summary>
    ''' Builds rpt_vsts, the list Detail_Format walks. It runs the report's stored statement with a
    ''' rewritten select list, keeps only the highest revision of each Student_Key/Visit_No pair,
    ''' then creates the per-visit lookup collections.
    ''' </summary>
    Private Sub RptVisit_Mid_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        Dim x As Integer, fld_nm As String, sSQL As String
        Dim obj1 As Visit_Log, indx As Integer
        Dim addlist As New List(Of String)

        ' Holds every row the statement returns, including older revisions of the same visit.
        Dim tmplst As New Visit_Logs

        ' Replaced with a new list here, so rpt_vsts holds only this run's visits.
        rpt_vsts = New Visit_Logs

        'Get the data....
        sSQL = ReportData.GetSQLStatement(1)
        ' Keep everything from " From " onward and replace only the select list, so Load_col
        ' receives full Visit_Log rows whatever columns the stored statement chose. If there is no
        ' " From ", the statement is used unchanged.
        indx = sSQL.IndexOf(" From ", StringComparison.InvariantCultureIgnoreCase)
        If indx > -1 Then
            ' When the statement joins vwHighest_Revno, a bare "*" would also return the view's
            ' columns, so the select list is limited to the Visit_Log table's columns.
            If sSQL.Contains("vwHighest_Revno") Then
                'Do this so we can run the SP from vwHighest_RevNo also
                sSQL = "Select " & Table_Abbr("Visit_Log") & ".*" & sSQL.Substring(indx)
            Else
                sSQL = "Select *" & sSQL.Substring(indx)
            End If
        End If
        ' The value Load_col returns is passed straight to the calling form's progress display.
        x = tmplst.Load_col(sSQL)
        ReportData.callingForm.Progress = x

        ' Read once here so every Detail pass compares against the same start date.
        thisYrsStartDate = SharedFns.Get_RecentStartDate


        'Only allow the most recent version of each visit to be retained
        '(Visits are uniquely identified by: student_key, visit_no)
        x = 0
        ' Keys look like "12_3" (Student_Key 12, Visit_No 3). addlist and rpt_vsts are appended
        ' together, so an index into one is valid for the other.
        For Each obj1 In tmplst
            ' x now counts rows scanned, for progress, rather than rows loaded.
            x += 1
            ReportData.callingForm.Progress = x
            fld_nm = obj1.Student_Key.ToString & "_"
            fld_nm &= obj1.Visit_No.ToString
            ' IndexOf scans addlist from the start, so the time spent here grows with the number
            ' of distinct visits times the number of rows.
            indx = addlist.IndexOf(fld_nm)
            If indx > -1 Then
                'Determine if the version found in the list is less current
                If obj1.Revision_No > rpt_vsts(indx).Revision_No Then
                    rpt_vsts(indx) = obj1
                End If
            Else
                ' First sighting of a key. The key and the visit are appended in the same step,
                ' which keeps the two lists index-aligned.
                addlist.Add(fld_nm)
                Dim obj2 As New Visit_Log
                ' Visit_Logs.Copy fills a new Visit_Log from obj1, and that new object is what the
                ' report list holds for this key.
                Visit_Logs.Copy(obj1, obj2)
                rpt_vsts.Add(obj2)
                obj2 = Nothing
            End If
        Next
        ' The raw list is no longer needed once rpt_vsts has one entry per visit.
        tmplst.Clear()
        tmplst = Nothing

        ' These collections and stdnts are only created here. Detail_Format calls Clear and the
        ' load methods on them and assumes they exist.
        vst_meds = New Visit_Meds
        vst_procs = New Visit_Procs
        vst_spcls = New Visit_Spcls

        stdnts = New Students
    End Sub

    ''' <summary>
    ''' Fills the Detail section for one visit per call. It looks up the person, formats the dates,
    ''' times, temperature and grade, builds the description, Subjective and Objective text, and
    ''' assembles the interventions from medications and procedures. It ends the report after the
    ''' last visit.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Static, so the value survives between Format calls for the life of this report instance.
        ' It starts at 0 and is not reset by DataInitialize.
        Static hold_ent As Integer
        Dim x As Integer, obj As Visit_Log, name1 As String, indx As Integer
        Dim wrkStr As String, tchrName As String, re_date As String, intrvTxt As String, vstDescrip As String, docDescrip As String
        Dim intrvs As String
        Dim noteTxt As String

        Try
            ' hold_ent is the cursor into rpt_vsts and advances once per Detail pass. If the list
            ' is empty, the first pass ends the report without filling any field.
            If hold_ent >= rpt_vsts.Count Then
                StopReading = True
            Else
                'Show Progress in the formatting phase
                ReportData.callingForm.Progress = hold_ent

                ' Counts only the visits actually formatted; the stop branch above leaves it
                ' unchanged.
                CurrentRecord += 1

                obj = rpt_vsts(hold_ent)

                tchrName = ""
                wrkStr = ""

                stdnts.Clear()
                ' The filter selects by key. A result above 0 means a student was found, and
                ' stdnts(0) is then used.
                x = stdnts.Load_col("Student_Key = " & obj.Student_Key.ToString, False)
                If x > 0 Then
                    With stdnts(0)
                        name1 = .FullName
                        ' Birth dates on or before 1/3/1900 are treated as not recorded.
                        If .Student_ID.Trim.Length > 0 AndAlso .Date_of_Birth > #1/3/1900# Then
                            ' With both values the cell has two lines, e.g. the full name, then
                            ' the ID, a comma and the birth date in M/d/yy form. With only one of
                            ' them, only that one goes on the second line.
                            name1 &= CRLF & .Student_ID & ", " & .Date_of_Birth.ToString("M/d/yy")
                        ElseIf .Student_ID.Trim.Length > 0 Then
                            name1 &= CRLF & .Student_ID
                        ElseIf .Date_of_Birth > #1/3/1900# Then
                            name1 &= CRLF & .Date_of_Birth.ToString("M/d/yy")
                        End If
                        ' The grade is the one the student was in on the visit date, not the
                        ' current grade.
                        wrkStr = SharedFns.Convert_Grade(SharedFns.Calc_Grade(.Yr_Started_K - GetGradeOffset(rpt_vsts(hold_ent).Visit_Date)))
                    End With
                    ' Teacher_Key holds the student's current teacher, so it is shown only for
                    ' visits in this school year.
                    If obj.Visit_Date >= thisYrsStartDate Then
                        ' The teacher comes from the student's Teacher_Key looked up in
                        ' Teacherlst_All. An unknown key leaves tchrName empty.
                        x = Teacherlst_All.Get_Index(stdnts(0).Teacher_Key)
                        If x > -1 Then tchrName = Teacherlst_All(x).FullName
                    End If
                Else
                    ' If no student matches, the key is tried as a staff key, then as the school
                    ' number.
                    x = Teacherlst_All.Get_Index(obj.Student_Key)
                    If x > -1 Then
                        ' Staff visits use the staff member's own grade setting. " (staff)" is
                        ' appended to the name.
                        name1 = Teacherlst_All(x).FullName & " (staff)"
                        wrkStr = SharedFns.Convert_Grade(Teacherlst_All(x).Grade)
                    ElseIf obj.Student_Key = Lcl_School.School_No Then
                        ' Visits recorded under the school number are shown under a fixed name.
                        ' The grade and teacher stay empty because wrkStr and tchrName were reset
                        ' above.
                        name1 = "Administration"    'School administration
                    Else
                        ' An unmatched key prints a blank name rather than failing.
                        name1 = ""
                    End If
                End If

                txt_StudName.Text = name1
                txt_Teacher.Text = tchrName
                txt_Type.Text = obj.Visit_Type
                ' Visit date with the month unpadded and a two-digit day and year, the same
                ' pattern used for the change date below.
                re_date = obj.Visit_Date.ToString("M/dd/yy")
                ' Revised visits get a second line with ">" and the date last changed.
                If obj.Revision_No > 0 Then
                    re_date &= CRLF & ">" & obj.Last_Changed.ToString("M/dd/yy")
                End If
                txt_Date.Text = re_date
                ' AM/PM letters and spaces are removed to fit the narrow time column, e.g. "10:05
                ' AM" becomes "10:05".
                re_date = SharedFns.FmtTime(obj.Time_In)
                ' Replace removes every "A", "P" and "M" character in the formatted string, not
                ' just the suffix.
                re_date = Replace(re_date, "A", "")
                re_date = Replace(re_date, "P", "")
                re_date = Replace(re_date, "M", "")
                re_date = Replace(re_date, " ", "")
                lbl_TimeIn.Text = re_date
                ' Time_Out gets the same stripping as Time_In, so both columns line up.
                re_date = SharedFns.FmtTime(obj.Time_Out)
                re_date = Replace(re_date, "A", "")
                re_date = Replace(re_date, "P", "")
                re_date = Replace(re_date, "M", "")
                re_date = Replace(re_date, " ", "")
                lbl_TimeOut.Text = re_date

                'Use only one blood pressure spcl
                vst_spcls.Clear()
                ' If a visit has several blood pressure entries, only the last one is used. Its
                ' MoreData2 text takes priority over the temperature.
                If vst_spcls.Get_Spcls(obj.Student_Key, obj.Visit_No, -1S, "Blood Pressure") > 0 Then
                    ' vst_spcls was cleared just before Get_Spcls, so its last item is the last
                    ' blood pressure entry of this visit.
                    Dim obj2 As Visit_Spcl = vst_spcls(vst_spcls.Count() - 1)
                    If obj2.MoreData2.Trim.Length > 0 Then
                        lbl_Temp.Text = obj2.MoreData2.Trim
                    ElseIf rpt_vsts(hold_ent).Temperature > 80 Then
                        lbl_Temp.Text = rpt_vsts(hold_ent).Temperature.ToString
                    Else
                        lbl_Temp.Text = "-"
                    End If
                    obj2 = Nothing
                ElseIf obj.Temperature > 80 Then
                    lbl_Temp.Text = obj.Temperature.ToString
                Else
                    lbl_Temp.Text = "-"
                End If

                lbl_ReleasedTo.Text = obj.ReleaseTo

                ' wrkStr still holds the grade computed in the lookup above. It must be assigned
                ' here because wrkStr is reused for medication and procedure lines below.
                lbl_Grade.Text = wrkStr

                vstDescrip = obj.ShortDescrip
                ' Both "Template: " and "Template:" are removed so that template-based visits show
                ' only their text.
                vstDescrip = StrDeb(vstDescrip.Replace("Template: ", "").Replace("Template:", ""))
                ' Text from the visit's documents for this exact revision. When both texts exist,
                ' it goes on a new line under the short description.
                docDescrip = Get_VisitDocDescrip(obj.Student_Key, obj.Visit_No, obj.Revision_No)
                If vstDescrip.Length > 0 AndAlso docDescrip.Length > 0 Then
                    vstDescrip &= CRLF & docDescrip
                ElseIf docDescrip.Length > 0 Then
                    vstDescrip = docDescrip
                End If
                txt_Descrip.Text = vstDescrip

                'Subjective
                noteTxt = SplitSelectionList(RemoveStarredText(StripPgmText(obj.Student_Explanation)).Trim)
                txt_Subjective.Text = noteTxt

                'Objective
                lbl_Hdr9.Text = "Objective(" & obj.Admitted_By.Trim & "):"
                noteTxt = SplitSelectionList(RemoveStarredText(obj.Notes).Trim)
                txt_Objective.Text = noteTxt

                'Get visit's meds
                vst_meds.Clear()
                ' Medications are fetched for the same revision as the visit, so rows tied to
                ' other revisions are not listed.
                x = vst_meds.Get_Meds(obj.Student_Key, obj.Visit_No, obj.Revision_No)
                intrvs = ""

                vstDescrip = ""
                intrvTxt = ""
                'Get medications.
                If x > 0 Then
                    For indx = 0 To x - 1
                        With vst_meds(indx)
                            ' Intervention text is taken from the first medication that has any.
                            ' It is removed from the Objective so it is not printed twice.
                            If intrvTxt.Length = 0 Then
                                intrvTxt = SplitSelectionList(RemoveStarredText(.Interventions.Trim).Trim)
                                If intrvTxt.Length > 0 Then
                                    If txt_Objective.Text.Contains(intrvTxt) Then
                                        txt_Objective.Text = txt_Objective.Text.Replace(intrvTxt, "").Trim
                                    End If
                                End If
                            End If
                            ' Only times from 1 to 2359 are listed. Medications with a zero or
                            ' out-of-range time are skipped, along with their notes.
                            If .Med_Time > 0 AndAlso .Med_Time < 2360 Then
                                'Display each medication
                                wrkStr = MedsLst_All.Get_Code(.Med_Key)
                                ' A medication whose code already appears in the intervention text
                                ' is not listed again.
                                If Not intrvTxt.Contains(wrkStr) Then
                                    ' Example: code TYL with strength 325mg, dosage 2 tab and time
                                    ' 1030 becomes "TYL, 325mg [2 tab @ " plus FmtTime(1030) plus
                                    ' "]".
                                    If .Strength.Trim.Length > 0 Then wrkStr &= ", " & .Strength

                                    wrkStr &= " ["
                                    If .Dosage.Trim.Length > 0 Then wrkStr &= .Dosage
                                    wrkStr &= " @ " & SharedFns.FmtTime(.Med_Time)
                                    wrkStr &= "]"

                                    If intrvs.Length > 0 Then intrvs &= CRLF
                                    intrvs &= wrkStr
                                    ' Once a medication line exists, the generic placeholder is no
                                    ' longer needed.
                                    intrvTxt = intrvTxt.Replace("[Medication administration]", "").Trim
                                End If
                                ' A timed medication's notes are added to the intervention text
                                ' even when its code line was suppressed as a duplicate.
                                If .Notes.Trim.Length > 0 Then
                                    intrvTxt = intrvTxt & " " & RemoveStarredText(.Notes).Trim
                                    intrvTxt = intrvTxt.Trim
                                End If
                            End If
                        End With
                    Next indx
                End If

                If intrvTxt.Length > 0 Then
                    ' A fully parenthesised list becomes one item per line, e.g. "(Ice)(Rest)"
                    ' becomes "Ice" and "Rest" on separate lines.
                    If intrvTxt.StartsWith("(") AndAlso intrvTxt.EndsWith(")") Then
                        intrvTxt = intrvTxt.Substring(1, intrvTxt.Length - 2).Trim
                        intrvTxt = intrvTxt.Replace(")(", CRLF)
                    End If
                    ' A line break is added only when medication lines follow, so the text does
                    ' not end with an empty line.
                    If intrvs.Length > 0 Then intrvTxt &= CRLF
                    ' Intervention text is printed above the medication lines.
                    intrvs = intrvTxt & intrvs
                End If

                'Get procedures.
                vst_procs.Clear()
                ' Procedure lines are appended after the intervention and medication text built
                ' above.
                x = vst_procs.Get_Procs(obj.Student_Key, obj.Visit_No, obj.Revision_No)
                intrvTxt = ""
                vstDescrip = ""
                If x > 0 Then
                    For indx = 0 To x - 1
                        With vst_procs(indx)
                            ' Procedures with no start time are not printed.
                            If .Proc_Start > 0 Then
                                'Display each procedure
                                wrkStr = SharedFns.Get_Proc_Name(.Proc_No)
                                If wrkStr.Length > 0 Then
                                    ' Example: a procedure named Nebulizer gives "Nebulizer
                                    ' performed from " plus the start time, then " to " plus the
                                    ' end time, then a period. Procedures whose number has no name
                                    ' are skipped.
                                    wrkStr &= " performed from " & SharedFns.FmtTime(.Proc_Start)
                                    wrkStr &= " to " & SharedFns.FmtTime(.Proc_End) & "."

                                    If intrvs.Length > 0 Then intrvs &= CRLF
                                    intrvs &= wrkStr
                                    ' The placeholder is stripped from the whole accumulated text,
                                    ' including the medication lines.
                                    intrvs = intrvs.Replace("[Procedure administration]", "")
                                End If
                            End If
                        End With
                    Next indx
                End If
                ' Shows intervention text first, then medication lines, then procedure lines, each
                ' on its own line.
                txt_Interv.Text = intrvs

                'Update statistics table(s)......
                Update_RevTbl(obj.Student_Key, obj.Visit_No, obj.School_No, ReportData)

                ' Released before the cursor moves so the next pass starts from rpt_vsts again.
                obj = Nothing
            End If

            ' Advances even after a stop pass, but only when no exception occurred earlier in the
            ' Try.
            hold_ent += 1

            ' Stopping right after the last visit prevents an extra empty Detail pass.
            If hold_ent >= rpt_vsts.Count Then
                StopReading = True
            End If

        Catch ex As Exception
            ' Exceptions go to Err_Hndler with the report's cancel flag and a location tag, and
            ' are not rethrown here.
            Err_Hndler(ex, ReportData.UserCancelled, "RptVisit_Mid:Detail")
        End Try
    End Sub

End Class
