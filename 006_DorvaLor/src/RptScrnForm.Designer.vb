<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptScrnForm
    Inherits NABaseRpt

    'ARDesigner uses it to clean up resources.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            If Not (ARcomponents Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    'Required by ARDesigner
    Private ARcomponents As System.ComponentModel.IContainer

    'Initializes the components needed for the Document Design
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptScrnForm))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TeacherName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line3 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line4 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line5 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line6 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line7 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line8 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line9 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.txt_Student_ID = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_DOB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Student_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lin_Header2, Me.lbl_Hdr2, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.Label5})
        Me.PageHeader.Height = 1.145833!
        Me.PageHeader.Name = "PageHeader"
        '
        'lin_Header2
        '
        Me.lin_Header2.Height = 0!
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
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.3125!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 3.5!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "text-align: center; ddo-char-set: 0"
        Me.lbl_Hdr2.Text = " Hearing   db_Level:_____"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 1.0625!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Height = 0.3125!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 2.25!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: center; ddo-char-set: 0"
        Me.lbl_Hdr5.Text = "Vision  Far/Near"
        Me.lbl_Hdr5.Top = 0.8125!
        Me.lbl_Hdr5.Width = 0.75!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.3125!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 6.4375!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center; ddo-char-set: 0"
        Me.lbl_Hdr6.Text = "Height and Weight"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.75!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.1875!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 5.0!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: center; vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Hdr7.Text = "Spinal"
        Me.lbl_Hdr7.Top = 0.9375!
        Me.lbl_Hdr7.Width = 0.875!
        '
        'Label5
        '
        Me.Label5.Height = 0.1875!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 0.0625!
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "text-align: left; vertical-align: bottom; ddo-char-set: 0"
        Me.Label5.Text = "Name / Grd / DOB / ID / Tchr"
        Me.Label5.Top = 0.9375!
        Me.Label5.Width = 2.1875!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_StudentName, Me.txt_TeacherName, Me.lbl_Dtl1, Me.lbl_dtl2, Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Line1, Me.Label6, Me.Line2, Me.Line3, Me.Line4, Me.Line5, Me.Line6, Me.Line7, Me.Line8, Me.Line9, Me.txt_Student_ID, Me.txt_DOB})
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
        'lbl_Dtl1
        '
        Me.lbl_Dtl1.Height = 0.1875!
        Me.lbl_Dtl1.HyperLink = Nothing
        Me.lbl_Dtl1.Left = 2.1875!
        Me.lbl_Dtl1.Name = "lbl_Dtl1"
        Me.lbl_Dtl1.Style = "vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_Dtl1.Text = "Right"
        Me.lbl_Dtl1.Top = 0.0625!
        Me.lbl_Dtl1.Width = 0.9375!
        '
        'lbl_dtl2
        '
        Me.lbl_dtl2.Height = 0.1875!
        Me.lbl_dtl2.HyperLink = Nothing
        Me.lbl_dtl2.Left = 2.1875!
        Me.lbl_dtl2.Name = "lbl_dtl2"
        Me.lbl_dtl2.Style = "vertical-align: bottom; ddo-char-set: 0"
        Me.lbl_dtl2.Text = "Left"
        Me.lbl_dtl2.Top = 0.25!
        Me.lbl_dtl2.Width = 0.9375!
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 3.5625!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "vertical-align: bottom; ddo-char-set: 0"
        Me.Label1.Text = "Right"
        Me.Label1.Top = 0.0625!
        Me.Label1.Width = 0.9375!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 3.5625!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "vertical-align: bottom; ddo-char-set: 0"
        Me.Label2.Text = "Left"
        Me.Label2.Top = 0.25!
        Me.Label2.Width = 0.9375!
        '
        'Label3
        '
        Me.Label3.Height = 0.1875!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 6.3125!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "vertical-align: bottom; ddo-char-set: 0"
        Me.Label3.Text = "Height "
        Me.Label3.Top = 0.0625!
        Me.Label3.Width = 1.125!
        '
        'Label4
        '
        Me.Label4.Height = 0.1875!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 6.3125!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "vertical-align: bottom; ddo-char-set: 0"
        Me.Label4.Text = "Weight "
        Me.Label4.Top = 0.25!
        Me.Label4.Width = 1.125!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0.0625!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.6875!
        Me.Line1.Width = 7.375!
        Me.Line1.X1 = 0.0625!
        Me.Line1.X2 = 7.4375!
        Me.Line1.Y1 = 0.6875!
        Me.Line1.Y2 = 0.6875!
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
        'Line2
        '
        Me.Line2.Height = 0!
        Me.Line2.Left = 2.1875!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.25!
        Me.Line2.Width = 1.125!
        Me.Line2.X1 = 2.1875!
        Me.Line2.X2 = 3.3125!
        Me.Line2.Y1 = 0.25!
        Me.Line2.Y2 = 0.25!
        '
        'Line3
        '
        Me.Line3.Height = 0!
        Me.Line3.Left = 2.1875!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 0.4375!
        Me.Line3.Width = 1.125!
        Me.Line3.X1 = 2.1875!
        Me.Line3.X2 = 3.3125!
        Me.Line3.Y1 = 0.4375!
        Me.Line3.Y2 = 0.4375!
        '
        'Line4
        '
        Me.Line4.Height = 0!
        Me.Line4.Left = 3.5625!
        Me.Line4.LineWeight = 1.0!
        Me.Line4.Name = "Line4"
        Me.Line4.Top = 0.25!
        Me.Line4.Width = 1.125!
        Me.Line4.X1 = 3.5625!
        Me.Line4.X2 = 4.6875!
        Me.Line4.Y1 = 0.25!
        Me.Line4.Y2 = 0.25!
        '
        'Line5
        '
        Me.Line5.Height = 0!
        Me.Line5.Left = 3.5625!
        Me.Line5.LineWeight = 1.0!
        Me.Line5.Name = "Line5"
        Me.Line5.Top = 0.4375!
        Me.Line5.Width = 1.125!
        Me.Line5.X1 = 3.5625!
        Me.Line5.X2 = 4.6875!
        Me.Line5.Y1 = 0.4375!
        Me.Line5.Y2 = 0.4375!
        '
        'Line6
        '
        Me.Line6.Height = 0!
        Me.Line6.Left = 6.3125!
        Me.Line6.LineWeight = 1.0!
        Me.Line6.Name = "Line6"
        Me.Line6.Top = 0.25!
        Me.Line6.Width = 1.125!
        Me.Line6.X1 = 6.3125!
        Me.Line6.X2 = 7.4375!
        Me.Line6.Y1 = 0.25!
        Me.Line6.Y2 = 0.25!
        '
        'Line7
        '
        Me.Line7.Height = 0!
        Me.Line7.Left = 6.3125!
        Me.Line7.LineWeight = 1.0!
        Me.Line7.Name = "Line7"
        Me.Line7.Top = 0.4375!
        Me.Line7.Width = 1.125!
        Me.Line7.X1 = 6.3125!
        Me.Line7.X2 = 7.4375!
        Me.Line7.Y1 = 0.4375!
        Me.Line7.Y2 = 0.4375!
        '
        'Line8
        '
        Me.Line8.Height = 0!
        Me.Line8.Left = 4.9375!
        Me.Line8.LineWeight = 1.0!
        Me.Line8.Name = "Line8"
        Me.Line8.Top = 0.25!
        Me.Line8.Width = 1.125!
        Me.Line8.X1 = 4.9375!
        Me.Line8.X2 = 6.0625!
        Me.Line8.Y1 = 0.25!
        Me.Line8.Y2 = 0.25!
        '
        'Line9
        '
        Me.Line9.Height = 0!
        Me.Line9.Left = 4.9375!
        Me.Line9.LineWeight = 1.0!
        Me.Line9.Name = "Line9"
        Me.Line9.Top = 0.4375!
        Me.Line9.Width = 1.125!
        Me.Line9.X1 = 4.9375!
        Me.Line9.X2 = 6.0625!
        Me.Line9.Y1 = 0.4375!
        Me.Line9.Y2 = 0.4375!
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
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScrnForm
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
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
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Student_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line4 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line5 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line6 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line7 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line8 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line9 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_Student_ID As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents txt_DOB As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
