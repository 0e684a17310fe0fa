Imports GrapeCity.ActiveReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptAcanthosisDtl
    Inherits NABaseSubRpt

    'Section report overrides Dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptAcanthosisDtl))
        Me.GrpHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Result = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Degree = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_By = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Disp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GrpFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Result, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Degree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'GrpHdr
        '
        Me.GrpHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label12, Me.Label15, Me.Label16, Me.Label17})
        Me.GrpHdr.Height = 0.4375!
        Me.GrpHdr.Name = "GrpHdr"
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
        Me.Label8.Left = 0.8125!
        Me.Label8.MultiLine = False
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "text-align: left; font-weight: bold; "
        Me.Label8.Text = "Screened by"
        Me.Label8.Top = 0.25!
        Me.Label8.Width = 1.3125!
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
        Me.Label9.Left = 4.5!
        Me.Label9.MultiLine = False
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "text-align: center; font-weight: bold; "
        Me.Label9.Text = "Disposition"
        Me.Label9.Top = 0.25!
        Me.Label9.Width = 0.875!
        '
        'Label10
        '
        Me.Label10.Border.BottomColor = System.Drawing.Color.Black
        Me.Label10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.LeftColor = System.Drawing.Color.Black
        Me.Label10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.RightColor = System.Drawing.Color.Black
        Me.Label10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.TopColor = System.Drawing.Color.Black
        Me.Label10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label10.Height = 0.1875!
        Me.Label10.HyperLink = Nothing
        Me.Label10.Left = 0!
        Me.Label10.MultiLine = False
        Me.Label10.Name = "Label10"
        Me.Label10.Style = "text-align: center; font-weight: bold; "
        Me.Label10.Text = "   Date   "
        Me.Label10.Top = 0.25!
        Me.Label10.Width = 0.75!
        '
        'Label11
        '
        Me.Label11.Border.BottomColor = System.Drawing.Color.Black
        Me.Label11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.LeftColor = System.Drawing.Color.Black
        Me.Label11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.RightColor = System.Drawing.Color.Black
        Me.Label11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.TopColor = System.Drawing.Color.Black
        Me.Label11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label11.Height = 0.1875!
        Me.Label11.HyperLink = Nothing
        Me.Label11.Left = 2.875!
        Me.Label11.MultiLine = False
        Me.Label11.Name = "Label11"
        Me.Label11.Style = "text-align: center; font-weight: bold; "
        Me.Label11.Text = "BP 1st-2nd"
        Me.Label11.Top = 0.25!
        Me.Label11.Width = 0.8125!
        '
        'Label12
        '
        Me.Label12.Border.BottomColor = System.Drawing.Color.Black
        Me.Label12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.LeftColor = System.Drawing.Color.Black
        Me.Label12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.RightColor = System.Drawing.Color.Black
        Me.Label12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.TopColor = System.Drawing.Color.Black
        Me.Label12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label12.Height = 0.1875!
        Me.Label12.HyperLink = Nothing
        Me.Label12.Left = 3.75!
        Me.Label12.MultiLine = False
        Me.Label12.Name = "Label12"
        Me.Label12.Style = "text-align: center; font-weight: bold; "
        Me.Label12.Text = "Result"
        Me.Label12.Top = 0.25!
        Me.Label12.Width = 0.6875!
        '
        'Label15
        '
        Me.Label15.Border.BottomColor = System.Drawing.Color.Black
        Me.Label15.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label15.Border.LeftColor = System.Drawing.Color.Black
        Me.Label15.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label15.Border.RightColor = System.Drawing.Color.Black
        Me.Label15.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label15.Border.TopColor = System.Drawing.Color.Black
        Me.Label15.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label15.Height = 0.25!
        Me.Label15.HyperLink = Nothing
        Me.Label15.Left = 0.0!
        Me.Label15.MultiLine = False
        Me.Label15.Name = "Label15"
        Me.Label15.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label15.Text = "Screenings: Acanthosis"
        Me.Label15.Top = 0.0!
        Me.Label15.Width = 2.125!
        '
        'Label16
        '
        Me.Label16.Border.BottomColor = System.Drawing.Color.Black
        Me.Label16.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label16.Border.LeftColor = System.Drawing.Color.Black
        Me.Label16.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label16.Border.RightColor = System.Drawing.Color.Black
        Me.Label16.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label16.Border.TopColor = System.Drawing.Color.Black
        Me.Label16.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label16.Height = 0.1875!
        Me.Label16.HyperLink = Nothing
        Me.Label16.Left = 2.1875!
        Me.Label16.MultiLine = False
        Me.Label16.Name = "Label16"
        Me.Label16.Style = "text-align: center; font-weight: bold; "
        Me.Label16.Text = " Degree   "
        Me.Label16.Top = 0.25!
        Me.Label16.Width = 0.625!
        '
        'Label17
        '
        Me.Label17.Border.BottomColor = System.Drawing.Color.Black
        Me.Label17.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label17.Border.LeftColor = System.Drawing.Color.Black
        Me.Label17.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label17.Border.RightColor = System.Drawing.Color.Black
        Me.Label17.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label17.Border.TopColor = System.Drawing.Color.Black
        Me.Label17.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label17.Height = 0.1875!
        Me.Label17.HyperLink = Nothing
        Me.Label17.Left = 5.4375!
        Me.Label17.MultiLine = False
        Me.Label17.Name = "Label17"
        Me.Label17.Style = "text-align: center; font-weight: bold; "
        Me.Label17.Text = "Notes"
        Me.Label17.Top = 0.25!
        Me.Label17.Width = 0.75!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date, Me.lbl_Result, Me.lbl_Degree, Me.txt_Notes, Me.txt_By, Me.txt_Disp, Me.txt_BP, Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.TextBox4})
        Me.Detail.Height = 0.2916667!
        Me.Detail.Name = "Detail"
        '
        'lbl_Date
        '
        Me.lbl_Date.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Height = 0.1875!
        Me.lbl_Date.HyperLink = Nothing
        Me.lbl_Date.Left = 0.0!
        Me.lbl_Date.MultiLine = False
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Style = "text-align: center; "
        Me.lbl_Date.Text = Nothing
        Me.lbl_Date.Top = 0.0625!
        Me.lbl_Date.Width = 0.75!
        '
        'lbl_Result
        '
        Me.lbl_Result.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Result.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Result.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Result.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Result.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Result.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Result.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Result.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Result.Height = 0.1875!
        Me.lbl_Result.HyperLink = Nothing
        Me.lbl_Result.Left = 3.75!
        Me.lbl_Result.Name = "lbl_Result"
        Me.lbl_Result.Style = "text-align: center; "
        Me.lbl_Result.Text = Nothing
        Me.lbl_Result.Top = 0.0625!
        Me.lbl_Result.Width = 0.6875!
        '
        'lbl_Degree
        '
        Me.lbl_Degree.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Degree.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Degree.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Degree.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Degree.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Degree.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Degree.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Degree.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Degree.Height = 0.1875!
        Me.lbl_Degree.HyperLink = Nothing
        Me.lbl_Degree.Left = 2.1875!
        Me.lbl_Degree.MultiLine = False
        Me.lbl_Degree.Name = "lbl_Degree"
        Me.lbl_Degree.Style = "text-align: center; "
        Me.lbl_Degree.Text = Nothing
        Me.lbl_Degree.Top = 0.0625!
        Me.lbl_Degree.Width = 0.625!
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
        Me.txt_Notes.CanShrink = True
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 5.375!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = "ddo-char-set: 0; "
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.0625!
        Me.txt_Notes.Width = 1.875!
        '
        'txt_By
        '
        Me.txt_By.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_By.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_By.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.RightColor = System.Drawing.Color.Black
        Me.txt_By.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.TopColor = System.Drawing.Color.Black
        Me.txt_By.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.CanShrink = True
        Me.txt_By.Height = 0.1875!
        Me.txt_By.Left = 0.8125!
        Me.txt_By.Name = "txt_By"
        Me.txt_By.Style = "ddo-char-set: 0; "
        Me.txt_By.Text = Nothing
        Me.txt_By.Top = 0.0625!
        Me.txt_By.Width = 1.3125!
        '
        'txt_Disp
        '
        Me.txt_Disp.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.CanShrink = True
        Me.txt_Disp.Height = 0.1875!
        Me.txt_Disp.Left = 4.5!
        Me.txt_Disp.Name = "txt_Disp"
        Me.txt_Disp.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_Disp.Text = Nothing
        Me.txt_Disp.Top = 0.0625!
        Me.txt_Disp.Width = 0.8125!
        '
        'txt_BP
        '
        Me.txt_BP.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_BP.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BP.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_BP.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BP.Border.RightColor = System.Drawing.Color.Black
        Me.txt_BP.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BP.Border.TopColor = System.Drawing.Color.Black
        Me.txt_BP.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BP.CanShrink = True
        Me.txt_BP.Height = 0.1875!
        Me.txt_BP.Left = 2.875!
        Me.txt_BP.Name = "txt_BP"
        Me.txt_BP.Style = "ddo-char-set: 0; "
        Me.txt_BP.Text = Nothing
        Me.txt_BP.Top = 0.0625!
        Me.txt_BP.Width = 0.8125!
        '
        'TextBox1
        '
        Me.TextBox1.Border.BottomColor = System.Drawing.Color.Black
        Me.TextBox1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox1.Border.LeftColor = System.Drawing.Color.Black
        Me.TextBox1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox1.Border.RightColor = System.Drawing.Color.Black
        Me.TextBox1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox1.Border.TopColor = System.Drawing.Color.Black
        Me.TextBox1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox1.CanShrink = True
        Me.TextBox1.Height = 0.1875!
        Me.TextBox1.Left = 0.8125!
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Style = "ddo-char-set: 0; "
        Me.TextBox1.Text = Nothing
        Me.TextBox1.Top = 0.0625!
        Me.TextBox1.Width = 1.3125!
        '
        'TextBox2
        '
        Me.TextBox2.Border.BottomColor = System.Drawing.Color.Black
        Me.TextBox2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox2.Border.LeftColor = System.Drawing.Color.Black
        Me.TextBox2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox2.Border.RightColor = System.Drawing.Color.Black
        Me.TextBox2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox2.Border.TopColor = System.Drawing.Color.Black
        Me.TextBox2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox2.CanShrink = True
        Me.TextBox2.Height = 0.1875!
        Me.TextBox2.Left = 2.875!
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Style = "ddo-char-set: 0; "
        Me.TextBox2.Text = Nothing
        Me.TextBox2.Top = 0.0625!
        Me.TextBox2.Width = 0.8125!
        '
        'TextBox3
        '
        Me.TextBox3.Border.BottomColor = System.Drawing.Color.Black
        Me.TextBox3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox3.Border.LeftColor = System.Drawing.Color.Black
        Me.TextBox3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox3.Border.RightColor = System.Drawing.Color.Black
        Me.TextBox3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox3.Border.TopColor = System.Drawing.Color.Black
        Me.TextBox3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox3.CanShrink = True
        Me.TextBox3.Height = 0.1875!
        Me.TextBox3.Left = 4.5!
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Style = "ddo-char-set: 0; text-align: center; "
        Me.TextBox3.Text = Nothing
        Me.TextBox3.Top = 0.0625!
        Me.TextBox3.Width = 0.8125!
        '
        'TextBox4
        '
        Me.TextBox4.Border.BottomColor = System.Drawing.Color.Black
        Me.TextBox4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox4.Border.LeftColor = System.Drawing.Color.Black
        Me.TextBox4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox4.Border.RightColor = System.Drawing.Color.Black
        Me.TextBox4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox4.Border.TopColor = System.Drawing.Color.Black
        Me.TextBox4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.TextBox4.CanShrink = True
        Me.TextBox4.Height = 0.1875!
        Me.TextBox4.Left = 5.375!
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Style = "ddo-char-set: 0; "
        Me.TextBox4.Text = Nothing
        Me.TextBox4.Top = 0.0625!
        Me.TextBox4.Width = 1.875!
        '
        'GrpFtr
        '
        Me.GrpFtr.Height = 0.0!
        Me.GrpFtr.Name = "GrpFtr"
        '
        'RptAcanthosisDtl
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.3!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.GrpHdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GrpFtr)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal" & _
                    "; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic;" & _
                    " ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Result, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Degree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents GrpHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Friend WithEvents lbl_Date As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Result As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Degree As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_By As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Disp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents GrpFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents TextBox1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents TextBox2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents TextBox3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents TextBox4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
