<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptSubMedsSched
    Inherits NABaseSubRpt

    'Required by the ActiveReports Designer
    'NOTE: To view or edit this Code Module, while the 
    'REPORT designer tab is active, use the menu View+Code
    Private ARcomponents As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptSubMedsSched))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Dosage = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_SchedTime = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_CurLvl = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Medication = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Instructs = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Strength = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TimeGiven = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Dosage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_SchedTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_CurLvl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Medication, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Instructs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Strength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TimeGiven, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Gender, Me.txt_Dosage, Me.txt_SchedTime, Me.txt_StudentName, Me.txt_CurLvl, Me.txt_Medication, Me.txt_Instructs, Me.txt_Strength, Me.txt_TimeGiven})
        Me.Detail.Height = 0.4583333!
        Me.Detail.KeepTogether = True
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
        Me.txt_Grade.Left = 3.375!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: center; "
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.375!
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
        Me.txt_Gender.Left = 1.375!
        Me.txt_Gender.MultiLine = False
        Me.txt_Gender.Name = "txt_Gender"
        Me.txt_Gender.Style = "text-align: center; "
        Me.txt_Gender.Text = Nothing
        Me.txt_Gender.Top = 0.0625!
        Me.txt_Gender.Width = 0.375!
        '
        'txt_Dosage
        '
        Me.txt_Dosage.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Dosage.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Dosage.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Dosage.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Dosage.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Dosage.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Dosage.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Dosage.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Dosage.Height = 0.1875!
        Me.txt_Dosage.Left = 6.125!
        Me.txt_Dosage.Name = "txt_Dosage"
        Me.txt_Dosage.Style = ""
        Me.txt_Dosage.Text = Nothing
        Me.txt_Dosage.Top = 0.0625!
        Me.txt_Dosage.Width = 0.8125!
        '
        'txt_SchedTime
        '
        Me.txt_SchedTime.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_SchedTime.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_SchedTime.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_SchedTime.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_SchedTime.Border.RightColor = System.Drawing.Color.Black
        Me.txt_SchedTime.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_SchedTime.Border.TopColor = System.Drawing.Color.Black
        Me.txt_SchedTime.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_SchedTime.CanGrow = False
        Me.txt_SchedTime.Height = 0.1875!
        Me.txt_SchedTime.Left = 0.1875!
        Me.txt_SchedTime.MultiLine = False
        Me.txt_SchedTime.Name = "txt_SchedTime"
        Me.txt_SchedTime.Style = "text-align: center; "
        Me.txt_SchedTime.Text = Nothing
        Me.txt_SchedTime.Top = 0.0625!
        Me.txt_SchedTime.Width = 0.5!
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
        Me.txt_StudentName.Left = 1.8125!
        Me.txt_StudentName.Name = "txt_StudentName"
        Me.txt_StudentName.Style = ""
        Me.txt_StudentName.Text = Nothing
        Me.txt_StudentName.Top = 0.0625!
        Me.txt_StudentName.Width = 1.5!
        '
        'txt_CurLvl
        '
        Me.txt_CurLvl.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_CurLvl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_CurLvl.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_CurLvl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_CurLvl.Border.RightColor = System.Drawing.Color.Black
        Me.txt_CurLvl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_CurLvl.Border.TopColor = System.Drawing.Color.Black
        Me.txt_CurLvl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_CurLvl.CanGrow = False
        Me.txt_CurLvl.Height = 0.1875!
        Me.txt_CurLvl.Left = 7.0!
        Me.txt_CurLvl.MultiLine = False
        Me.txt_CurLvl.Name = "txt_CurLvl"
        Me.txt_CurLvl.Style = "text-align: right; "
        Me.txt_CurLvl.Text = Nothing
        Me.txt_CurLvl.Top = 0.0625!
        Me.txt_CurLvl.Width = 0.4375!
        '
        'txt_Medication
        '
        Me.txt_Medication.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Medication.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Medication.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Medication.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Medication.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Medication.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Medication.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Medication.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Medication.Height = 0.1875!
        Me.txt_Medication.Left = 3.8125!
        Me.txt_Medication.Name = "txt_Medication"
        Me.txt_Medication.Style = ""
        Me.txt_Medication.Text = Nothing
        Me.txt_Medication.Top = 0.0625!
        Me.txt_Medication.Width = 1.375!
        '
        'txt_Instructs
        '
        Me.txt_Instructs.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Instructs.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Instructs.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Instructs.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Instructs.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Instructs.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Instructs.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Instructs.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Instructs.CanShrink = True
        Me.txt_Instructs.Height = 0.1875!
        Me.txt_Instructs.Left = 1.8125!
        Me.txt_Instructs.Name = "txt_Instructs"
        Me.txt_Instructs.Style = ""
        Me.txt_Instructs.Text = Nothing
        Me.txt_Instructs.Top = 0.25!
        Me.txt_Instructs.Width = 5.625!
        '
        'txt_Strength
        '
        Me.txt_Strength.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Strength.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Strength.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Strength.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Strength.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Strength.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Strength.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Strength.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Strength.Height = 0.1875!
        Me.txt_Strength.Left = 5.25!
        Me.txt_Strength.Name = "txt_Strength"
        Me.txt_Strength.Style = ""
        Me.txt_Strength.Text = Nothing
        Me.txt_Strength.Top = 0.0625!
        Me.txt_Strength.Width = 0.8125!
        '
        'txt_TimeGiven
        '
        Me.txt_TimeGiven.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_TimeGiven.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TimeGiven.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_TimeGiven.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TimeGiven.Border.RightColor = System.Drawing.Color.Black
        Me.txt_TimeGiven.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TimeGiven.Border.TopColor = System.Drawing.Color.Black
        Me.txt_TimeGiven.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TimeGiven.Height = 0.1875!
        Me.txt_TimeGiven.Left = 0.6875!
        Me.txt_TimeGiven.Name = "txt_TimeGiven"
        Me.txt_TimeGiven.Style = "text-align: center; "
        Me.txt_TimeGiven.Text = Nothing
        Me.txt_TimeGiven.Top = 0.0625!
        Me.txt_TimeGiven.Width = 0.625!
        '
        'RptSubMedsSched
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.479167!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Dosage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_SchedTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_CurLvl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Medication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Instructs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Strength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TimeGiven, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Dosage As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_SchedTime As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_CurLvl As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Medication As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Instructs As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Strength As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TimeGiven As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
