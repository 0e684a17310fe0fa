<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RptScrnScolioForm
    Inherits NABaseRpt

    Private ARcomponents As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptScrnScolioForm))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TeacherName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Student_ID = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_DOB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Student_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lin_Header2, Me.lbl_Hdr2, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.Label5, Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label7, Me.Label8})
        Me.PageHeader.Height = 1.354166!
        Me.PageHeader.Name = "PageHeader"
        '
        'lin_Header2
        '
        Me.lin_Header2.Height = 0.0!
        Me.lin_Header2.Left = 0.062!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.312!
        Me.lin_Header2.Width = 9.8745!
        Me.lin_Header2.X1 = 0.062!
        Me.lin_Header2.X2 = 9.936501!
        Me.lin_Header2.Y1 = 1.312!
        Me.lin_Header2.Y2 = 1.312!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.5005!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 3.062!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr2.Text = "Shoulder blade prominent"
        Me.lbl_Hdr2.Top = 0.812!
        Me.lbl_Hdr2.Width = 0.7500002!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.3745!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 2.312!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr5.Text = "Shoulder elevated"
        Me.lbl_Hdr5.Top = 0.937!
        Me.lbl_Hdr5.Width = 0.75!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.3745!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.562!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr6.Text = "Hip elevated"
        Me.lbl_Hdr6.Top = 0.937!
        Me.lbl_Hdr6.Width = 0.75!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.4994999!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 3.812!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr7.Text = "Arm-body space increased"
        Me.lbl_Hdr7.Top = 0.812!
        Me.lbl_Hdr7.Width = 0.75!
        '
        'Label5
        '
        Me.Label5.Height = 0.1875!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 0.06250024!
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label5.Text = "Name / Grd / DOB / ID / Tchr"
        Me.Label5.Top = 1.124!
        Me.Label5.Width = 2.1875!
        '
        'Label1
        '
        Me.Label1.Height = 0.4995!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 6.062!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.Label1.Text = "Lumbar area elevated"
        Me.Label1.Top = 0.812!
        Me.Label1.Width = 0.75!
        '
        'Label2
        '
        Me.Label2.Height = 0.3755!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 5.312!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.Label2.Text = "Ribs elevated"
        Me.Label2.Top = 0.936!
        Me.Label2.Width = 0.75!
        '
        'Label3
        '
        Me.Label3.Height = 0.3744999!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 6.812!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.Label3.Text = "Spine curved"
        Me.Label3.Top = 0.937!
        Me.Label3.Width = 0.75!
        '
        'Label4
        '
        Me.Label4.Height = 0.5005!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 7.562!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.Label4.Text = "Upper back rounded"
        Me.Label4.Top = 0.812!
        Me.Label4.Width = 0.6879997!
        '
        'Label7
        '
        Me.Label7.Height = 0.5005!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 8.312!
        Me.Label7.Name = "Label7"
        Me.Label7.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.Label7.Text = "Lower back arched"
        Me.Label7.Top = 0.812!
        Me.Label7.Width = 0.6879997!
        '
        'Label8
        '
        Me.Label8.Height = 0.3745!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 9.062!
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.Label8.Text = "Scoliometer reading"
        Me.Label8.Top = 0.937!
        Me.Label8.Width = 0.875!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_StudentName, Me.txt_TeacherName, Me.Line1, Me.Label6, Me.txt_Student_ID, Me.txt_DOB, Me.Line2, Me.Label9, Me.Label10, Me.Label11, Me.Label12, Me.Label13, Me.Label14, Me.Label15, Me.Label16, Me.Label17})
        Me.Detail.Height = 0.7291667!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 0.0625!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: left; ddo-char-set: 0"
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.25!
        Me.txt_Grade.Width = 0.4995!
        '
        'txt_StudentName
        '
        Me.txt_StudentName.Height = 0.1875!
        Me.txt_StudentName.Left = 0.0625!
        Me.txt_StudentName.Name = "txt_StudentName"
        Me.txt_StudentName.Style = "ddo-char-set: 0"
        Me.txt_StudentName.Text = Nothing
        Me.txt_StudentName.Top = 0.0625!
        Me.txt_StudentName.Width = 2.0625!
        '
        'txt_TeacherName
        '
        Me.txt_TeacherName.Height = 0.1875!
        Me.txt_TeacherName.Left = 0.0625!
        Me.txt_TeacherName.Name = "txt_TeacherName"
        Me.txt_TeacherName.Style = "ddo-char-set: 0"
        Me.txt_TeacherName.Text = Nothing
        Me.txt_TeacherName.Top = 0.4375!
        Me.txt_TeacherName.Width = 2.0625!
        '
        'Line1
        '
        Me.Line1.Height = 0.0005000234!
        Me.Line1.Left = 0.0625!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.687!
        Me.Line1.Width = 9.8745!
        Me.Line1.X1 = 0.0625!
        Me.Line1.X2 = 9.937!
        Me.Line1.Y1 = 0.6875!
        Me.Line1.Y2 = 0.687!
        '
        'Label6
        '
        Me.Label6.Height = 0.1875!
        Me.Label6.HyperLink = Nothing
        Me.Label6.Left = 2.1875!
        Me.Label6.Name = "Label6"
        Me.Label6.Style = "vertical-align: bottom; ddo-char-set: 0"
        Me.Label6.Text = "Comments"
        Me.Label6.Top = 0.5!
        Me.Label6.Width = 0.9375!
        '
        'txt_Student_ID
        '
        Me.txt_Student_ID.Height = 0.1875!
        Me.txt_Student_ID.Left = 1.375!
        Me.txt_Student_ID.Name = "txt_Student_ID"
        Me.txt_Student_ID.Style = "text-align: right; ddo-char-set: 0"
        Me.txt_Student_ID.Text = Nothing
        Me.txt_Student_ID.Top = 0.25!
        Me.txt_Student_ID.Width = 0.7499999!
        '
        'txt_DOB
        '
        Me.txt_DOB.CanGrow = False
        Me.txt_DOB.Height = 0.1875!
        Me.txt_DOB.Left = 0.625!
        Me.txt_DOB.MultiLine = False
        Me.txt_DOB.Name = "txt_DOB"
        Me.txt_DOB.Style = "text-align: center; ddo-char-set: 0"
        Me.txt_DOB.Text = Nothing
        Me.txt_DOB.Top = 0.25!
        Me.txt_DOB.Width = 0.687!
        '
        'Line2
        '
        Me.Line2.Height = 0.0!
        Me.Line2.Left = 9.25!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.375!
        Me.Line2.Width = 0.5!
        Me.Line2.X1 = 9.25!
        Me.Line2.X2 = 9.75!
        Me.Line2.Y1 = 0.375!
        Me.Line2.Y2 = 0.375!
        '
        'Label9
        '
        Me.Label9.Height = 0.1875!
        Me.Label9.HyperLink = Nothing
        Me.Label9.Left = 2.479!
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label9.Text = "L  /  R"
        Me.Label9.Top = 0.188!
        Me.Label9.Width = 0.5307503!
        '
        'Label10
        '
        Me.Label10.Height = 0.1875!
        Me.Label10.HyperLink = Nothing
        Me.Label10.Left = 6.281!
        Me.Label10.Name = "Label10"
        Me.Label10.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label10.Text = "L  /  R"
        Me.Label10.Top = 0.188!
        Me.Label10.Width = 0.5307503!
        '
        'Label11
        '
        Me.Label11.Height = 0.1875!
        Me.Label11.HyperLink = Nothing
        Me.Label11.Left = 5.5!
        Me.Label11.Name = "Label11"
        Me.Label11.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label11.Text = "L  /  R"
        Me.Label11.Top = 0.187!
        Me.Label11.Width = 0.5307503!
        '
        'Label12
        '
        Me.Label12.Height = 0.1875!
        Me.Label12.HyperLink = Nothing
        Me.Label12.Left = 3.187!
        Me.Label12.Name = "Label12"
        Me.Label12.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label12.Text = "L  /  R"
        Me.Label12.Top = 0.187!
        Me.Label12.Width = 0.5307503!
        '
        'Label13
        '
        Me.Label13.Height = 0.1875!
        Me.Label13.HyperLink = Nothing
        Me.Label13.Left = 3.937!
        Me.Label13.Name = "Label13"
        Me.Label13.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label13.Text = "L  /  R"
        Me.Label13.Top = 0.187!
        Me.Label13.Width = 0.5307503!
        '
        'Label14
        '
        Me.Label14.Height = 0.1875!
        Me.Label14.HyperLink = Nothing
        Me.Label14.Left = 4.714!
        Me.Label14.Name = "Label14"
        Me.Label14.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label14.Text = "L  /  R"
        Me.Label14.Top = 0.188!
        Me.Label14.Width = 0.5307503!
        '
        'Label15
        '
        Me.Label15.Height = 0.1875!
        Me.Label15.HyperLink = Nothing
        Me.Label15.Left = 6.974!
        Me.Label15.Name = "Label15"
        Me.Label15.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label15.Text = "Y  /  N"
        Me.Label15.Top = 0.188!
        Me.Label15.Width = 0.5307503!
        '
        'Label16
        '
        Me.Label16.Height = 0.1875!
        Me.Label16.HyperLink = Nothing
        Me.Label16.Left = 7.693!
        Me.Label16.Name = "Label16"
        Me.Label16.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label16.Text = "Y  /  N"
        Me.Label16.Top = 0.187!
        Me.Label16.Width = 0.5307503!
        '
        'Label17
        '
        Me.Label17.Height = 0.1875!
        Me.Label17.HyperLink = Nothing
        Me.Label17.Left = 8.422!
        Me.Label17.Name = "Label17"
        Me.Label17.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label17.Text = "Y  /  N"
        Me.Label17.Top = 0.187!
        Me.Label17.Width = 0.5307503!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScrnScolioForm
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
            "nt-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Student_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TeacherName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Student_ID As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_DOB As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label17 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
