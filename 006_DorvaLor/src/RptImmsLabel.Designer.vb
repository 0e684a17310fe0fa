<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptImmsLabel
    Inherits NABaseRpt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImmsLabel))
    Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
    Me.lin_Hdr = New GrapeCity.ActiveReports.SectionReportModel.Line()
    Me.txt_Name = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.txt_Student_Key = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.txt_Student_ID = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.txt_DOB = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    Me.txt_Imms = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
    CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Student_Key, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Student_ID, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Imms, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    '
    'Detail
    '
    Me.Detail.CanGrow = False
    Me.Detail.ColumnCount = 2
    Me.Detail.ColumnDirection = GrapeCity.ActiveReports.SectionReportModel.ColumnDirection.AcrossDown
    Me.Detail.ColumnSpacing = 0!
    Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lin_Hdr, Me.txt_Name, Me.txt_Student_Key, Me.txt_Student_ID, Me.txt_DOB, Me.txt_Imms})
    Me.Detail.Height = 2.0!
    Me.Detail.KeepTogether = True
    Me.Detail.Name = "Detail"
    '
    'lin_Hdr
    '
    Me.lin_Hdr.Border.BottomColor = System.Drawing.Color.Black
    Me.lin_Hdr.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lin_Hdr.Border.LeftColor = System.Drawing.Color.Black
    Me.lin_Hdr.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lin_Hdr.Border.RightColor = System.Drawing.Color.Black
    Me.lin_Hdr.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lin_Hdr.Border.TopColor = System.Drawing.Color.Black
    Me.lin_Hdr.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.lin_Hdr.Height = 0!
    Me.lin_Hdr.Left = 0.0625!
    Me.lin_Hdr.LineWeight = 1.0!
    Me.lin_Hdr.Name = "lin_Hdr"
    Me.lin_Hdr.Top = 0.125!
    Me.lin_Hdr.Width = 3.9375!
    Me.lin_Hdr.X1 = 0.0625!
    Me.lin_Hdr.X2 = 4.0!
    Me.lin_Hdr.Y1 = 0.125!
    Me.lin_Hdr.Y2 = 0.125!
    '
    'txt_Name
    '
    Me.txt_Name.Border.BottomColor = System.Drawing.Color.Black
    Me.txt_Name.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Name.Border.LeftColor = System.Drawing.Color.Black
    Me.txt_Name.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Name.Border.RightColor = System.Drawing.Color.Black
    Me.txt_Name.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Name.Border.TopColor = System.Drawing.Color.Black
    Me.txt_Name.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Name.CanGrow = False
    Me.txt_Name.Height = 0.125!
    Me.txt_Name.Left = 0.1875!
    Me.txt_Name.MultiLine = False
    Me.txt_Name.Name = "txt_Name"
    Me.txt_Name.Style = "font-weight: bold; font-size: 8.25pt; font-family: Arial; "
    Me.txt_Name.Text = "Name"
    Me.txt_Name.Top = 0.0!
    Me.txt_Name.Width = 1.875!
    '
    'txt_Student_Key
    '
    Me.txt_Student_Key.Border.BottomColor = System.Drawing.Color.Black
    Me.txt_Student_Key.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Student_Key.Border.LeftColor = System.Drawing.Color.Black
    Me.txt_Student_Key.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Student_Key.Border.RightColor = System.Drawing.Color.Black
    Me.txt_Student_Key.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Student_Key.Border.TopColor = System.Drawing.Color.Black
    Me.txt_Student_Key.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Student_Key.CanGrow = False
    Me.txt_Student_Key.DataField = "Student_Key"
    Me.txt_Student_Key.Height = 0.1875!
    Me.txt_Student_Key.Left = 3.0!
    Me.txt_Student_Key.MultiLine = False
    Me.txt_Student_Key.Name = "txt_Student_Key"
    Me.txt_Student_Key.Style = ""
    Me.txt_Student_Key.Text = "Student_Key"
    Me.txt_Student_Key.Top = 1.6!
    Me.txt_Student_Key.Visible = False
    Me.txt_Student_Key.Width = 0.875!
    '
    'txt_Student_ID
    '
    Me.txt_Student_ID.Border.BottomColor = System.Drawing.Color.Black
    Me.txt_Student_ID.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Student_ID.Border.LeftColor = System.Drawing.Color.Black
    Me.txt_Student_ID.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Student_ID.Border.RightColor = System.Drawing.Color.Black
    Me.txt_Student_ID.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Student_ID.Border.TopColor = System.Drawing.Color.Black
    Me.txt_Student_ID.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Student_ID.CanGrow = False
    Me.txt_Student_ID.DataField = "Student_ID"
    Me.txt_Student_ID.Height = 0.125!
    Me.txt_Student_ID.Left = 2.125!
    Me.txt_Student_ID.MultiLine = False
    Me.txt_Student_ID.Name = "txt_Student_ID"
    Me.txt_Student_ID.Style = "font-size: 8.25pt; "
    Me.txt_Student_ID.Text = "ID: 12345678"
    Me.txt_Student_ID.Top = 0.0!
    Me.txt_Student_ID.Width = 0.875!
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
    Me.txt_DOB.DataField = "Date_of_Birth"
    Me.txt_DOB.Height = 0.125!
    Me.txt_DOB.Left = 3.0625!
    Me.txt_DOB.MultiLine = False
    Me.txt_DOB.Name = "txt_DOB"
    Me.txt_DOB.OutputFormat = resources.GetString("txt_DOB.OutputFormat")
    Me.txt_DOB.Style = "font-size: 8.25pt; "
    Me.txt_DOB.Text = "12/31/00"
    Me.txt_DOB.Top = 0.0!
    Me.txt_DOB.Width = 0.9375!
    '
    'txt_Imms
    '
    Me.txt_Imms.Border.BottomColor = System.Drawing.Color.Black
    Me.txt_Imms.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Imms.Border.LeftColor = System.Drawing.Color.Black
    Me.txt_Imms.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Imms.Border.RightColor = System.Drawing.Color.Black
    Me.txt_Imms.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Imms.Border.TopColor = System.Drawing.Color.Black
    Me.txt_Imms.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
    Me.txt_Imms.CanGrow = False
    Me.txt_Imms.Height = 1.75!
    Me.txt_Imms.Left = 0.0625!
    Me.txt_Imms.Name = "txt_Imms"
    Me.txt_Imms.Style = "font-size: 6pt; font-family: Courier New; white-space: nowrap; "
    Me.txt_Imms.Text = "Immunizations"
    Me.txt_Imms.Top = 0.1875!
    Me.txt_Imms.Width = 3.9375!
    '
    'RptImmsLabel
    '
    Me.PageSettings.DefaultPaperSize = False
    Me.PageSettings.Gutter = 0.19!
    Me.PageSettings.Margins.Bottom = 0.45!
    Me.PageSettings.Margins.Left = 0.0!
    Me.PageSettings.Margins.Right = 0.0!
    Me.PageSettings.Margins.Top = 0.55!
    Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
    Me.PageSettings.PaperHeight = 11.0!
    Me.PageSettings.PaperWidth = 8.5!
    Me.PrintWidth = 8.3!
    Me.ScriptLanguage = "VB.NET"
    Me.Sections.Add(Me.Detail)
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " &
            "font-size: 10pt; color: Black; ddo-char-set: 204; ", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
    CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Student_Key, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Student_ID, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_DOB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Imms, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

  End Sub
  Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
  Friend WithEvents lin_Hdr As GrapeCity.ActiveReports.SectionReportModel.Line
  Friend WithEvents txt_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_Student_Key As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_Student_ID As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_DOB As GrapeCity.ActiveReports.SectionReportModel.TextBox
  Friend WithEvents txt_Imms As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
