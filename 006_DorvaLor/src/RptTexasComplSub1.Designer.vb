<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptTexasComplSub1
    Inherits NABaseSubRpt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptTexasComplSub1))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Vaccine = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Complete = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Prov = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Relig = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Medical = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Delinq = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Tot = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line3 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line4 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line5 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line6 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line7 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line8 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.txt_History = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line9 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line10 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line11 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GroupHeader1 = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Shape1 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape2 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape3 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape4 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Shape5 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape6 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape7 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape8 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape9 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Shape10 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape11 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.Shape12 = New GrapeCity.ActiveReports.SectionReportModel.Shape()
        Me.GroupFooter1 = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.txt_Vaccine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Complete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Prov, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Relig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Medical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Delinq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Tot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_History, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Vaccine, Me.txt_Complete, Me.txt_Prov, Me.txt_Relig, Me.txt_Medical, Me.txt_Delinq, Me.txt_Tot, Me.Line1, Me.Line2, Me.Line3, Me.Line4, Me.Line5, Me.Line6, Me.Line7, Me.Line8, Me.txt_History, Me.Line9, Me.Line10, Me.Line11})
        Me.Detail.Height = 0.195!
        Me.Detail.Name = "Detail"
        '
        'txt_Vaccine
        '
        Me.txt_Vaccine.CanGrow = False
        Me.txt_Vaccine.Height = 0.1875!
        Me.txt_Vaccine.Left = 0.0!
        Me.txt_Vaccine.MultiLine = False
        Me.txt_Vaccine.Name = "txt_Vaccine"
        Me.txt_Vaccine.Style = "vertical-align: middle; ddo-char-set: 0"
        Me.txt_Vaccine.Text = "DTP/DTaP/DT/Td"
        Me.txt_Vaccine.Top = 0.0!
        Me.txt_Vaccine.Width = 1.25!
        '
        'txt_Complete
        '
        Me.txt_Complete.CanGrow = False
        Me.txt_Complete.Height = 0.1875!
        Me.txt_Complete.Left = 1.25!
        Me.txt_Complete.MultiLine = False
        Me.txt_Complete.Name = "txt_Complete"
        Me.txt_Complete.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.txt_Complete.Text = "1,234"
        Me.txt_Complete.Top = 0.0!
        Me.txt_Complete.Width = 0.875!
        '
        'txt_Prov
        '
        Me.txt_Prov.CanGrow = False
        Me.txt_Prov.Height = 0.1875!
        Me.txt_Prov.Left = 2.125!
        Me.txt_Prov.MultiLine = False
        Me.txt_Prov.Name = "txt_Prov"
        Me.txt_Prov.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.txt_Prov.Text = "1,234"
        Me.txt_Prov.Top = 0.0!
        Me.txt_Prov.Width = 0.875!
        '
        'txt_Relig
        '
        Me.txt_Relig.CanGrow = False
        Me.txt_Relig.Height = 0.1875!
        Me.txt_Relig.Left = 3.0!
        Me.txt_Relig.MultiLine = False
        Me.txt_Relig.Name = "txt_Relig"
        Me.txt_Relig.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.txt_Relig.Text = "1,234"
        Me.txt_Relig.Top = 0.0!
        Me.txt_Relig.Width = 0.875!
        '
        'txt_Medical
        '
        Me.txt_Medical.CanGrow = False
        Me.txt_Medical.Height = 0.1875!
        Me.txt_Medical.Left = 3.875!
        Me.txt_Medical.MultiLine = False
        Me.txt_Medical.Name = "txt_Medical"
        Me.txt_Medical.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.txt_Medical.Text = "1,234"
        Me.txt_Medical.Top = 0.0!
        Me.txt_Medical.Width = 0.875!
        '
        'txt_Delinq
        '
        Me.txt_Delinq.CanGrow = False
        Me.txt_Delinq.Height = 0.1875!
        Me.txt_Delinq.Left = 4.75!
        Me.txt_Delinq.MultiLine = False
        Me.txt_Delinq.Name = "txt_Delinq"
        Me.txt_Delinq.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.txt_Delinq.Text = "1,234"
        Me.txt_Delinq.Top = 0.0!
        Me.txt_Delinq.Width = 0.875!
        '
        'txt_Tot
        '
        Me.txt_Tot.CanGrow = False
        Me.txt_Tot.Height = 0.1875!
        Me.txt_Tot.Left = 6.5!
        Me.txt_Tot.MultiLine = False
        Me.txt_Tot.Name = "txt_Tot"
        Me.txt_Tot.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.txt_Tot.Text = "1,234"
        Me.txt_Tot.Top = 0.0!
        Me.txt_Tot.Width = 0.875!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 1.25!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.19!
        Me.Line1.Width = 6.125!
        Me.Line1.X1 = 1.25!
        Me.Line1.X2 = 7.375!
        Me.Line1.Y1 = 0.19!
        Me.Line1.Y2 = 0.19!
        '
        'Line2
        '
        Me.Line2.Height = 0.1875!
        Me.Line2.Left = 1.25!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.0!
        Me.Line2.Width = 0.0!
        Me.Line2.X1 = 1.25!
        Me.Line2.X2 = 1.25!
        Me.Line2.Y1 = 0.0!
        Me.Line2.Y2 = 0.1875!
        '
        'Line3
        '
        Me.Line3.Height = 0.1875!
        Me.Line3.Left = 2.125!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 0.0!
        Me.Line3.Width = 0.0!
        Me.Line3.X1 = 2.125!
        Me.Line3.X2 = 2.125!
        Me.Line3.Y1 = 0.0!
        Me.Line3.Y2 = 0.1875!
        '
        'Line4
        '
        Me.Line4.Height = 0.1875!
        Me.Line4.Left = 3.0!
        Me.Line4.LineWeight = 1.0!
        Me.Line4.Name = "Line4"
        Me.Line4.Top = 0.0!
        Me.Line4.Width = 0.0!
        Me.Line4.X1 = 3.0!
        Me.Line4.X2 = 3.0!
        Me.Line4.Y1 = 0.0!
        Me.Line4.Y2 = 0.1875!
        '
        'Line5
        '
        Me.Line5.Height = 0.1875!
        Me.Line5.Left = 3.875!
        Me.Line5.LineWeight = 1.0!
        Me.Line5.Name = "Line5"
        Me.Line5.Top = 0.0!
        Me.Line5.Width = 0.0!
        Me.Line5.X1 = 3.875!
        Me.Line5.X2 = 3.875!
        Me.Line5.Y1 = 0.0!
        Me.Line5.Y2 = 0.1875!
        '
        'Line6
        '
        Me.Line6.Height = 0.1875!
        Me.Line6.Left = 4.75!
        Me.Line6.LineWeight = 1.0!
        Me.Line6.Name = "Line6"
        Me.Line6.Top = 0.0!
        Me.Line6.Width = 0.0!
        Me.Line6.X1 = 4.75!
        Me.Line6.X2 = 4.75!
        Me.Line6.Y1 = 0.0!
        Me.Line6.Y2 = 0.1875!
        '
        'Line7
        '
        Me.Line7.Height = 0.1875!
        Me.Line7.Left = 5.625!
        Me.Line7.LineWeight = 1.0!
        Me.Line7.Name = "Line7"
        Me.Line7.Top = 0.0!
        Me.Line7.Width = 0.0!
        Me.Line7.X1 = 5.625!
        Me.Line7.X2 = 5.625!
        Me.Line7.Y1 = 0.0!
        Me.Line7.Y2 = 0.1875!
        '
        'Line8
        '
        Me.Line8.Height = 0.1875!
        Me.Line8.Left = 6.5!
        Me.Line8.LineWeight = 1.0!
        Me.Line8.Name = "Line8"
        Me.Line8.Top = 0.0!
        Me.Line8.Width = 0.0!
        Me.Line8.X1 = 6.5!
        Me.Line8.X2 = 6.5!
        Me.Line8.Y1 = 0.0!
        Me.Line8.Y2 = 0.1875!
        '
        'txt_History
        '
        Me.txt_History.CanGrow = False
        Me.txt_History.DataField = ""
        Me.txt_History.DistinctField = ""
        Me.txt_History.Height = 0.1875!
        Me.txt_History.Left = 5.625!
        Me.txt_History.MultiLine = False
        Me.txt_History.Name = "txt_History"
        Me.txt_History.Style = "color: Black; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.txt_History.SummaryGroup = ""
        Me.txt_History.Text = "1,234"
        Me.txt_History.Top = 0.0!
        Me.txt_History.Width = 0.875!
        '
        'Line9
        '
        Me.Line9.Height = 0.1875!
        Me.Line9.Left = 5.625!
        Me.Line9.LineWeight = 1.0!
        Me.Line9.Name = "Line9"
        Me.Line9.Top = 0.0!
        Me.Line9.Width = 0.0!
        Me.Line9.X1 = 5.625!
        Me.Line9.X2 = 5.625!
        Me.Line9.Y1 = 0.0!
        Me.Line9.Y2 = 0.1875!
        '
        'Line10
        '
        Me.Line10.Height = 0.1875!
        Me.Line10.Left = 6.5!
        Me.Line10.LineWeight = 1.0!
        Me.Line10.Name = "Line10"
        Me.Line10.Top = 0.0!
        Me.Line10.Width = 0.0!
        Me.Line10.X1 = 6.5!
        Me.Line10.X2 = 6.5!
        Me.Line10.Y1 = 0.0!
        Me.Line10.Y2 = 0.1875!
        '
        'Line11
        '
        Me.Line11.Height = 0.1875!
        Me.Line11.Left = 7.375!
        Me.Line11.LineWeight = 1.0!
        Me.Line11.Name = "Line11"
        Me.Line11.Top = 0.0!
        Me.Line11.Width = 0.0!
        Me.Line11.X1 = 7.375!
        Me.Line11.X2 = 7.375!
        Me.Line11.Y1 = 0.0!
        Me.Line11.Y2 = 0.1875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        Me.PageFooter.Visible = False
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.Shape1, Me.Shape2, Me.Shape3, Me.Shape4, Me.lbl_Hdr8, Me.lbl_Hdr9, Me.lbl_Hdr10, Me.Shape5, Me.Shape6, Me.Shape7, Me.Shape8, Me.Shape9, Me.Label1, Me.Label2, Me.Shape10, Me.Shape11, Me.Shape12})
        Me.GroupHeader1.Height = 0.6875!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.3125!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0!
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "font-size: 8.5pt; font-weight: bold; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr1.Text = "Vaccine"
        Me.lbl_Hdr1.Top = 0.375!
        Me.lbl_Hdr1.Width = 1.25!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.3125!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 1.25!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr2.Text = "(1)                        Up-to-Date"
        Me.lbl_Hdr2.Top = 0.375!
        Me.lbl_Hdr2.Width = 0.875!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Height = 0.3125!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 2.125!
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr3.Text = "(2)              Provisional"
        Me.lbl_Hdr3.Top = 0.375!
        Me.lbl_Hdr3.Width = 0.875!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Height = 0.3125!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 3.0!
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr4.Text = " (3)              Conscientious"
        Me.lbl_Hdr4.Top = 0.375!
        Me.lbl_Hdr4.Width = 0.875!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.3125!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 3.875!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr5.Text = " (4)              Medical"
        Me.lbl_Hdr5.Top = 0.375!
        Me.lbl_Hdr5.Width = 0.875!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.3125!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.75!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr6.Text = "  (5)              Delinquent"
        Me.lbl_Hdr6.Top = 0.375!
        Me.lbl_Hdr6.Width = 0.875!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.3125!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 5.625!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr7.Text = "(6)                       History"
        Me.lbl_Hdr7.Top = 0.375!
        Me.lbl_Hdr7.Width = 0.875!
        '
        'Shape1
        '
        Me.Shape1.Height = 0.3125!
        Me.Shape1.Left = 1.25!
        Me.Shape1.Name = "Shape1"
        Me.Shape1.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape1.Top = 0.375!
        Me.Shape1.Width = 5.25!
        '
        'Shape2
        '
        Me.Shape2.Height = 0.3125!
        Me.Shape2.Left = 1.25!
        Me.Shape2.Name = "Shape2"
        Me.Shape2.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape2.Top = 0.375!
        Me.Shape2.Width = 0.875!
        '
        'Shape3
        '
        Me.Shape3.Height = 0.3125!
        Me.Shape3.Left = 3.0!
        Me.Shape3.Name = "Shape3"
        Me.Shape3.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape3.Top = 0.375!
        Me.Shape3.Width = 0.875!
        '
        'Shape4
        '
        Me.Shape4.Height = 0.3125!
        Me.Shape4.Left = 4.75!
        Me.Shape4.Name = "Shape4"
        Me.Shape4.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape4.Top = 0.375!
        Me.Shape4.Width = 0.875!
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Height = 0.375!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 1.25!
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr8.Text = "# Students Current"
        Me.lbl_Hdr8.Top = 0.0!
        Me.lbl_Hdr8.Width = 1.75!
        '
        'lbl_Hdr9
        '
        Me.lbl_Hdr9.Height = 0.375!
        Me.lbl_Hdr9.HyperLink = Nothing
        Me.lbl_Hdr9.Left = 3.0!
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr9.Text = "# Students Exempt"
        Me.lbl_Hdr9.Top = 0.0!
        Me.lbl_Hdr9.Width = 1.75!
        '
        'lbl_Hdr10
        '
        Me.lbl_Hdr10.Height = 0.375!
        Me.lbl_Hdr10.HyperLink = Nothing
        Me.lbl_Hdr10.Left = 4.75!
        Me.lbl_Hdr10.Name = "lbl_Hdr10"
        Me.lbl_Hdr10.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.lbl_Hdr10.Text = "# Students Not in Compliance"
        Me.lbl_Hdr10.Top = 0.0!
        Me.lbl_Hdr10.Width = 0.875!
        '
        'Shape5
        '
        Me.Shape5.Height = 0.375!
        Me.Shape5.Left = 1.25!
        Me.Shape5.Name = "Shape5"
        Me.Shape5.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape5.Top = 0.0!
        Me.Shape5.Width = 5.25!
        '
        'Shape6
        '
        Me.Shape6.Height = 0.375!
        Me.Shape6.Left = 3.0!
        Me.Shape6.Name = "Shape6"
        Me.Shape6.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape6.Top = 0.0!
        Me.Shape6.Width = 1.75!
        '
        'Shape7
        '
        Me.Shape7.Height = 0.375!
        Me.Shape7.Left = 5.625!
        Me.Shape7.Name = "Shape7"
        Me.Shape7.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape7.Top = 0.0!
        Me.Shape7.Width = 0.875!
        '
        'Shape8
        '
        Me.Shape8.Height = 0.375!
        Me.Shape8.Left = 6.5!
        Me.Shape8.Name = "Shape8"
        Me.Shape8.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape8.Top = 0.0!
        Me.Shape8.Width = 0.875!
        '
        'Shape9
        '
        Me.Shape9.Height = 0.3125!
        Me.Shape9.Left = 6.5!
        Me.Shape9.Name = "Shape9"
        Me.Shape9.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape9.Top = 0.375!
        Me.Shape9.Width = 0.875!
        '
        'Label1
        '
        Me.Label1.Height = 0.375!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 5.625!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.Label1.Text = "# Students with History of Illness"
        Me.Label1.Top = 0.0!
        Me.Label1.Width = 0.875!
        '
        'Label2
        '
        Me.Label2.Height = 0.3125!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 6.5!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 8pt; text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.Label2.Text = "(7)   Total from Columns 1-6"
        Me.Label2.Top = 0.375!
        Me.Label2.Width = 0.875!
        '
        'Shape10
        '
        Me.Shape10.Height = 0.3125!
        Me.Shape10.Left = 5.625!
        Me.Shape10.Name = "Shape10"
        Me.Shape10.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape10.Top = 0.375!
        Me.Shape10.Width = 0.875!
        '
        'Shape11
        '
        Me.Shape11.Height = 0.3125!
        Me.Shape11.Left = 6.5!
        Me.Shape11.Name = "Shape11"
        Me.Shape11.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape11.Top = 0.375!
        Me.Shape11.Width = 0.875!
        '
        'Shape12
        '
        Me.Shape12.Height = 0.375!
        Me.Shape12.Left = 5.625!
        Me.Shape12.Name = "Shape12"
        Me.Shape12.RoundingRadius = New GrapeCity.ActiveReports.Controls.CornersRadius(9.999999!)
        Me.Shape12.Top = 0.0!
        Me.Shape12.Width = 0.875!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.0!
        Me.GroupFooter1.Name = "GroupFooter1"
        Me.GroupFooter1.Visible = False
        '
        'RptTexasComplSub1
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.0!
        Me.PageSettings.Margins.Left = 0.0!
        Me.PageSettings.Margins.Right = 0.0!
        Me.PageSettings.Margins.Top = 0.0!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.4!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
                    "nt-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Hea" &
                    "ding2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.txt_Vaccine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Complete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Prov, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Relig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Medical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Delinq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Tot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_History, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents txt_Vaccine As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Complete As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Prov As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Relig As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Medical As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Delinq As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Tot As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line4 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line5 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line6 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line7 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line8 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Shape1 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents Shape2 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents Shape3 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents Shape4 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Shape5 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents Shape6 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Friend WithEvents Shape7 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents Shape8 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents Shape9 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_History As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Line9 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line10 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line11 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Shape10 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents Shape11 As GrapeCity.ActiveReports.SectionReportModel.Shape
    Private WithEvents Shape12 As GrapeCity.ActiveReports.SectionReportModel.Shape
End Class
