<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptScrnMissed
    Inherits NABaseRpt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As New System.Resources.ResourceManager(GetType(RptScrnMissed))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Screening = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TeacherName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Screening, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lin_Header2, Me.lbl_Hdr6})
        Me.PageHeader.Height = 1.135417!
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
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 2.625!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center; "
        Me.lbl_Hdr1.Text = "Grade"
        Me.lbl_Hdr1.Top = 0.9375!
        Me.lbl_Hdr1.Width = 0.5625!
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
        Me.lbl_Hdr2.Height = 0.1875!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 0.0625!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = ""
        Me.lbl_Hdr2.Text = "  Name / ID / DOB"
        Me.lbl_Hdr2.Top = 0.9375!
        Me.lbl_Hdr2.Width = 2.5!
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
        Me.lbl_Hdr3.Height = 0.1875!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 3.25!
        Me.lbl_Hdr3.MultiLine = False
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = ""
        Me.lbl_Hdr3.Text = "  Teacher"
        Me.lbl_Hdr3.Top = 0.9375!
        Me.lbl_Hdr3.Width = 1.6875!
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
        Me.lbl_Hdr4.Height = 0.1875!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 5.0!
        Me.lbl_Hdr4.MultiLine = False
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = ""
        Me.lbl_Hdr4.Text = "M/F"
        Me.lbl_Hdr4.Top = 0.9375!
        Me.lbl_Hdr4.Width = 0.3125!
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
        Me.lbl_Hdr6.Height = 0.1875!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 5.375!
        Me.lbl_Hdr6.MultiLine = False
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = ""
        Me.lbl_Hdr6.Text = "  Missing Screening"
        Me.lbl_Hdr6.Top = 0.9375!
        Me.lbl_Hdr6.Width = 2.0625!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Gender, Me.txt_Screening, Me.txt_StudentName, Me.txt_TeacherName})
        Me.Detail.Height = 0.25!
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Grade.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 2.625!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: center; "
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.5625!
        '
        'txt_Gender
        '
        Me.txt_Gender.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Gender.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Gender.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Gender.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Gender.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Gender.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Gender.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Gender.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Gender.CanGrow = False
        Me.txt_Gender.Height = 0.1875!
        Me.txt_Gender.Left = 5.0!
        Me.txt_Gender.MultiLine = False
        Me.txt_Gender.Name = "txt_Gender"
        Me.txt_Gender.Style = "text-align: center; "
        Me.txt_Gender.Text = Nothing
        Me.txt_Gender.Top = 0.0625!
        Me.txt_Gender.Width = 0.3125!
        '
        'txt_Screening
        '
        Me.txt_Screening.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Screening.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Screening.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Screening.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Screening.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Screening.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Screening.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Screening.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Screening.CanShrink = True
        Me.txt_Screening.Height = 0.1875!
        Me.txt_Screening.Left = 5.375!
        Me.txt_Screening.Name = "txt_Screening"
        Me.txt_Screening.Style = ""
        Me.txt_Screening.Text = Nothing
        Me.txt_Screening.Top = 0.0625!
        Me.txt_Screening.Width = 2.0625!
        '
        'txt_StudentName
        '
        Me.txt_StudentName.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_StudentName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudentName.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_StudentName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudentName.Border.RightColor = System.Drawing.Color.Black
        Me.txt_StudentName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudentName.Border.TopColor = System.Drawing.Color.Black
        Me.txt_StudentName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_StudentName.Height = 0.1875!
        Me.txt_StudentName.Left = 0.0625!
        Me.txt_StudentName.Name = "txt_StudentName"
        Me.txt_StudentName.Style = ""
        Me.txt_StudentName.Text = Nothing
        Me.txt_StudentName.Top = 0.0625!
        Me.txt_StudentName.Width = 2.5!
        '
        'txt_TeacherName
        '
        Me.txt_TeacherName.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_TeacherName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TeacherName.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_TeacherName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TeacherName.Border.RightColor = System.Drawing.Color.Black
        Me.txt_TeacherName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TeacherName.Border.TopColor = System.Drawing.Color.Black
        Me.txt_TeacherName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TeacherName.Height = 0.1875!
        Me.txt_TeacherName.Left = 3.25!
        Me.txt_TeacherName.Name = "txt_TeacherName"
        Me.txt_TeacherName.Style = ""
        Me.txt_TeacherName.Text = Nothing
        Me.txt_TeacherName.Top = 0.0625!
        Me.txt_TeacherName.Width = 1.6875!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScrnMissed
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
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Screening, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Screening As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TeacherName As GrapeCity.ActiveReports.SectionReportModel.TextBox

End Class
