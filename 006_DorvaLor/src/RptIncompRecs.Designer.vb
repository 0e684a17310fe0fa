<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptIncompRecs
    Inherits NABaseRpt

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentID As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_DOB As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TeacherName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_Data As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptIncompRecs))
    Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
    Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
    Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
    Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
    Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.txt_StudentID = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.txt_DOB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.txt_TeacherName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
    Me.txt_Data = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
    CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_StudentID, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Data, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    '
    'PageHeader
    '
    Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lin_Header2, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr5, Me.lbl_Hdr6})
    Me.PageHeader.Height = 1.010417!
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
    Me.lbl_Hdr1.Left = 3.625!
    Me.lbl_Hdr1.MultiLine = False
    Me.lbl_Hdr1.Name = "lbl_Hdr1"
    Me.lbl_Hdr1.Style = ""
    Me.lbl_Hdr1.Text = "Grade"
    Me.lbl_Hdr1.Top = 0.8125!
    Me.lbl_Hdr1.Width = 0.4375!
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
    Me.lin_Header2.Height = 0!
    Me.lin_Header2.Left = 0.0625!
    Me.lin_Header2.LineWeight = 1.0!
    Me.lin_Header2.Name = "lin_Header2"
    Me.lin_Header2.Top = 1.0!
    Me.lin_Header2.Width = 7.375!
    Me.lin_Header2.X1 = 0.0625!
    Me.lin_Header2.X2 = 7.4375!
    Me.lin_Header2.Y1 = 1.0!
    Me.lin_Header2.Y2 = 1.0!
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
    Me.lbl_Hdr2.Text = "  Name"
    Me.lbl_Hdr2.Top = 0.8125!
    Me.lbl_Hdr2.Width = 2.5625!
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
    Me.lbl_Hdr3.Left = 4.125!
    Me.lbl_Hdr3.MultiLine = False
    Me.lbl_Hdr3.Name = "lbl_Hdr3"
    Me.lbl_Hdr3.Style = ""
    Me.lbl_Hdr3.Text = "  Teacher"
    Me.lbl_Hdr3.Top = 0.8125!
    Me.lbl_Hdr3.Width = 2.125!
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
    Me.lbl_Hdr5.Height = 0.1875!
    Me.lbl_Hdr5.HyperLink = Nothing
    Me.lbl_Hdr5.Left = 2.6875!
    Me.lbl_Hdr5.MultiLine = False
    Me.lbl_Hdr5.Name = "lbl_Hdr5"
    Me.lbl_Hdr5.Style = "text-align: center; "
    Me.lbl_Hdr5.Text = "Student ID"
    Me.lbl_Hdr5.Top = 0.8125!
    Me.lbl_Hdr5.Width = 0.875!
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
    Me.lbl_Hdr6.Left = 6.625!
    Me.lbl_Hdr6.MultiLine = False
    Me.lbl_Hdr6.Name = "lbl_Hdr6"
    Me.lbl_Hdr6.Style = "text-align: center; "
    Me.lbl_Hdr6.Text = "Birth Date"
    Me.lbl_Hdr6.Top = 0.8125!
    Me.lbl_Hdr6.Width = 0.75!
    '
    'Detail
    '
    Me.Detail.ColumnSpacing = 0.0!
    Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_StudentID, Me.txt_StudentName, Me.txt_DOB, Me.txt_TeacherName, Me.Line1, Me.txt_Data})
    Me.Detail.Height = 0.5104167!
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
    Me.txt_Grade.Left = 3.625!
    Me.txt_Grade.MultiLine = False
    Me.txt_Grade.Name = "txt_Grade"
    Me.txt_Grade.Style = "text-align: center; "
    Me.txt_Grade.Text = Nothing
    Me.txt_Grade.Top = 0.0625!
    Me.txt_Grade.Width = 0.4375!
    '
    'txt_StudentID
    '
    Me.txt_StudentID.Border.BottomColor = System.Drawing.Color.Black
    Me.txt_StudentID.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_StudentID.Border.LeftColor = System.Drawing.Color.Black
    Me.txt_StudentID.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_StudentID.Border.RightColor = System.Drawing.Color.Black
    Me.txt_StudentID.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_StudentID.Border.TopColor = System.Drawing.Color.Black
    Me.txt_StudentID.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_StudentID.CanGrow = False
    Me.txt_StudentID.Height = 0.1875!
    Me.txt_StudentID.Left = 2.6875!
    Me.txt_StudentID.MultiLine = False
    Me.txt_StudentID.Name = "txt_StudentID"
    Me.txt_StudentID.Style = "text-align: center; "
    Me.txt_StudentID.Text = Nothing
    Me.txt_StudentID.Top = 0.0625!
    Me.txt_StudentID.Width = 0.875!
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
    Me.txt_StudentName.Style = "ddo-char-set: 0; font-weight: bold; font-size: 9.75pt; "
    Me.txt_StudentName.Text = Nothing
    Me.txt_StudentName.Top = 0.0625!
    Me.txt_StudentName.Width = 2.5625!
    '
    'txt_DOB
    '
    Me.txt_DOB.Border.BottomColor = System.Drawing.Color.Black
    Me.txt_DOB.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_DOB.Border.LeftColor = System.Drawing.Color.Black
    Me.txt_DOB.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_DOB.Border.RightColor = System.Drawing.Color.Black
    Me.txt_DOB.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_DOB.Border.TopColor = System.Drawing.Color.Black
    Me.txt_DOB.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_DOB.CanGrow = False
    Me.txt_DOB.Height = 0.1875!
    Me.txt_DOB.Left = 6.625!
    Me.txt_DOB.MultiLine = False
    Me.txt_DOB.Name = "txt_DOB"
    Me.txt_DOB.Style = "text-align: center; "
    Me.txt_DOB.Text = Nothing
    Me.txt_DOB.Top = 0.0625!
    Me.txt_DOB.Width = 0.75!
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
    Me.txt_TeacherName.Left = 4.125!
    Me.txt_TeacherName.Name = "txt_TeacherName"
    Me.txt_TeacherName.Style = ""
    Me.txt_TeacherName.Text = Nothing
    Me.txt_TeacherName.Top = 0.0625!
    Me.txt_TeacherName.Width = 2.4375!
    '
    'Line1
    '
    Me.Line1.Border.BottomColor = System.Drawing.Color.Black
    Me.Line1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.Line1.Border.LeftColor = System.Drawing.Color.Black
    Me.Line1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.Line1.Border.RightColor = System.Drawing.Color.Black
    Me.Line1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.Line1.Border.TopColor = System.Drawing.Color.Black
    Me.Line1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.Line1.Height = 0!
    Me.Line1.Left = 0.0625!
    Me.Line1.LineWeight = 1.0!
    Me.Line1.Name = "Line1"
    Me.Line1.Top = 0.5!
    Me.Line1.Width = 7.375!
    Me.Line1.X1 = 0.0625!
    Me.Line1.X2 = 7.4375!
    Me.Line1.Y1 = 0.5!
    Me.Line1.Y2 = 0.5!
    '
    'txt_Data
    '
    Me.txt_Data.Border.BottomColor = System.Drawing.Color.Black
    Me.txt_Data.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Data.Border.LeftColor = System.Drawing.Color.Black
    Me.txt_Data.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Data.Border.RightColor = System.Drawing.Color.Black
    Me.txt_Data.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Data.Border.TopColor = System.Drawing.Color.Black
    Me.txt_Data.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Data.Height = 0.1875!
    Me.txt_Data.Left = 1.0!
    Me.txt_Data.Name = "txt_Data"
    Me.txt_Data.Style = ""
    Me.txt_Data.Text = Nothing
    Me.txt_Data.Top = 0.3125!
    Me.txt_Data.Width = 6.4375!
    '
    'PageFooter
    '
    Me.PageFooter.Height = 0.25!
    Me.PageFooter.Name = "PageFooter"
    '
    'RptIncompRecs
    '
    Me.MasterReport = False
    Me.PageSettings.PaperHeight = 11.0!
    Me.PageSettings.PaperWidth = 8.5!
    Me.PrintWidth = 7.5!
    Me.Sections.Add(Me.PageHeader)
    Me.Sections.Add(Me.Detail)
    Me.Sections.Add(Me.PageFooter)
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-s" &
            "ize: 10pt; color: Black; ", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic" &
            "; ", "Heading2", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
    CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_StudentID, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Data, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

  End Sub

End Class
