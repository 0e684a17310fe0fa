'''<summary>
'''Summary description for RptScrnFail.
'''</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptScrnFail
    Inherits NABaseRpt
	Private ARcomponents As System.ComponentModel.IContainer


	#Region "ActiveReport Designer generated code"

	''' <summary>
	''' Should ActiveReports dispose? (Overrides the original dispose by DesignerGenerated)
	''' </summary>
	''' <param name="disposing"></param>
	''' <remarks>
	''' Do NOT modify with the code editor.  Only modify with the Visual Studio designer!!!!
	''' </remarks>
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso Not ARcomponents Is Nothing Then
			ARcomponents.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
	Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
	Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptScrnFail))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Teacher = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ScrDate = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Referred = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Teacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ScrDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lin_Header2, Me.lbl_Hdr8, Me.lbl_Hdr9})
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
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 1.8125!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center; "
        Me.lbl_Hdr1.Text = "Grade"
        Me.lbl_Hdr1.Top = 0.9375!
        Me.lbl_Hdr1.Width = 0.4375!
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
        Me.lbl_Hdr2.Width = 1.5625!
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
        Me.lbl_Hdr4.Left = 3.375!
        Me.lbl_Hdr4.MultiLine = False
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = ""
        Me.lbl_Hdr4.Text = "M/F"
        Me.lbl_Hdr4.Top = 0.9375!
        Me.lbl_Hdr4.Width = 0.3125!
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
        Me.lbl_Hdr5.Left = 2.3125!
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: center; "
        Me.lbl_Hdr5.Text = "Teacher"
        Me.lbl_Hdr5.Top = 0.9375!
        Me.lbl_Hdr5.Width = 0.75!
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
        Me.lbl_Hdr6.Height = 0.3125!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 3.75!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center; "
        Me.lbl_Hdr6.Text = "Screening Date"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.6875!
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
        Me.lbl_Hdr8.Left = 4.4375!
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "text-align: center; "
        Me.lbl_Hdr8.Text = "Referred"
        Me.lbl_Hdr8.Top = 0.9375!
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
        Me.lbl_Hdr9.Left = 5.4375!
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Style = ""
        Me.lbl_Hdr9.Text = "   Notes"
        Me.lbl_Hdr9.Top = 0.9375!
        Me.lbl_Hdr9.Width = 2.0!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Gender, Me.txt_Teacher, Me.txt_StudentName, Me.txt_ScrDate, Me.txt_Referred, Me.txt_Notes})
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
        Me.txt_Grade.Left = 1.8125!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: center; "
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.4375!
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
        Me.txt_Gender.Left = 3.375!
        Me.txt_Gender.MultiLine = False
        Me.txt_Gender.Name = "txt_Gender"
        Me.txt_Gender.Style = "text-align: center; "
        Me.txt_Gender.Text = Nothing
        Me.txt_Gender.Top = 0.0625!
        Me.txt_Gender.Width = 0.3125!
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
        Me.txt_Teacher.CanGrow = False
        Me.txt_Teacher.Height = 0.1875!
        Me.txt_Teacher.Left = 2.3125!
        Me.txt_Teacher.MultiLine = False
        Me.txt_Teacher.Name = "txt_Teacher"
        Me.txt_Teacher.Style = ""
        Me.txt_Teacher.Text = Nothing
        Me.txt_Teacher.Top = 0.0625!
        Me.txt_Teacher.Width = 1.0!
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
        Me.txt_StudentName.Width = 1.6875!
        '
        'txt_ScrDate
        '
        Me.txt_ScrDate.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_ScrDate.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrDate.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_ScrDate.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrDate.Border.RightColor = System.Drawing.Color.Black
        Me.txt_ScrDate.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrDate.Border.TopColor = System.Drawing.Color.Black
        Me.txt_ScrDate.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ScrDate.CanGrow = False
        Me.txt_ScrDate.Height = 0.1875!
        Me.txt_ScrDate.Left = 3.75!
        Me.txt_ScrDate.MultiLine = False
        Me.txt_ScrDate.Name = "txt_ScrDate"
        Me.txt_ScrDate.Style = "text-align: center; "
        Me.txt_ScrDate.Text = Nothing
        Me.txt_ScrDate.Top = 0.0625!
        Me.txt_ScrDate.Width = 0.6875!
        '
        'txt_Referred
        '
        Me.txt_Referred.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Referred.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Referred.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Referred.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Referred.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Referred.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Referred.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Referred.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Referred.CanShrink = True
        Me.txt_Referred.Height = 0.1875!
        Me.txt_Referred.Left = 4.4375!
        Me.txt_Referred.Name = "txt_Referred"
        Me.txt_Referred.Style = "text-align: center; "
        Me.txt_Referred.Text = Nothing
        Me.txt_Referred.Top = 0.0625!
        Me.txt_Referred.Width = 1.0!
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
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 5.4375!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = ""
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.0625!
        Me.txt_Notes.Width = 2.0!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScrnFail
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
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-s" &
                    "ize: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Teacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ScrDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Teacher As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_ScrDate As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Referred As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
#End Region
End Class
