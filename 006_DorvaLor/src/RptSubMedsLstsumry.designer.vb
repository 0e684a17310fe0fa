<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptSubMedsLstSumry
	Inherits NABaseSubRpt

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptSubMedsLstSumry))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail
        Me.lbl_Bod1 = New GrapeCity.ActiveReports.SectionReportModel.Label
        Me.txt_Med = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.lbl_Bod2 = New GrapeCity.ActiveReports.SectionReportModel.Label
        Me.txt_Strength = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.lbl_Bod3 = New GrapeCity.ActiveReports.SectionReportModel.Label
        Me.txt_Dosage = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_AdminTime = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.lbl_Bod5 = New GrapeCity.ActiveReports.SectionReportModel.Label
        Me.txt_ExpDate = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.lbl_Bod6 = New GrapeCity.ActiveReports.SectionReportModel.Label
        Me.txt_BroughtDate = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.lbl_Bod7 = New GrapeCity.ActiveReports.SectionReportModel.Label
        Me.txt_Instructions = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Route = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.chk_PhysSig = New GrapeCity.ActiveReports.SectionReportModel.CheckBox
        Me.chk_ParentSig = New GrapeCity.ActiveReports.SectionReportModel.CheckBox
        Me.chk_StudTakeHome = New GrapeCity.ActiveReports.SectionReportModel.CheckBox
        Me.chk_SHARS = New GrapeCity.ActiveReports.SectionReportModel.CheckBox
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter
        CType(Me.lbl_Bod1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Med, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Strength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Dosage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_AdminTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ExpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BroughtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Instructions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Route, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_PhysSig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_ParentSig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_StudTakeHome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_SHARS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.01041667!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Bod1, Me.txt_Med, Me.lbl_Bod2, Me.txt_Strength, Me.lbl_Bod3, Me.txt_Dosage, Me.txt_AdminTime, Me.lbl_Bod5, Me.txt_ExpDate, Me.lbl_Bod6, Me.txt_BroughtDate, Me.lbl_Bod7, Me.txt_Instructions, Me.txt_Route, Me.chk_PhysSig, Me.chk_ParentSig, Me.chk_StudTakeHome, Me.chk_SHARS})
        Me.Detail.Height = 1.354167!
        Me.Detail.Name = "Detail"
        '
        'lbl_Bod1
        '
        Me.lbl_Bod1.Height = 0.1875!
        Me.lbl_Bod1.HyperLink = Nothing
        Me.lbl_Bod1.Left = 0!
        Me.lbl_Bod1.MultiLine = False
        Me.lbl_Bod1.Name = "lbl_Bod1"
        Me.lbl_Bod1.Style = "text-align: right"
        Me.lbl_Bod1.Text = "Medication:"
        Me.lbl_Bod1.Top = 0.1875!
        Me.lbl_Bod1.Width = 0.8125!
        '
        'txt_Med
        '
        Me.txt_Med.CanGrow = False
        Me.txt_Med.Height = 0.1875!
        Me.txt_Med.Left = 0.875!
        Me.txt_Med.MultiLine = False
        Me.txt_Med.Name = "txt_Med"
        Me.txt_Med.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.txt_Med.Text = Nothing
        Me.txt_Med.Top = 0.1875!
        Me.txt_Med.Width = 3.5625!
        '
        'lbl_Bod2
        '
        Me.lbl_Bod2.Height = 0.1875!
        Me.lbl_Bod2.HyperLink = Nothing
        Me.lbl_Bod2.Left = 4.5!
        Me.lbl_Bod2.MultiLine = False
        Me.lbl_Bod2.Name = "lbl_Bod2"
        Me.lbl_Bod2.Style = "text-align: right"
        Me.lbl_Bod2.Text = "Strength:"
        Me.lbl_Bod2.Top = 0.1875!
        Me.lbl_Bod2.Width = 0.75!
        '
        'txt_Strength
        '
        Me.txt_Strength.CanGrow = False
        Me.txt_Strength.Height = 0.1875!
        Me.txt_Strength.Left = 5.3125!
        Me.txt_Strength.MultiLine = False
        Me.txt_Strength.Name = "txt_Strength"
        Me.txt_Strength.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.txt_Strength.Text = Nothing
        Me.txt_Strength.Top = 0.1875!
        Me.txt_Strength.Width = 1.9375!
        '
        'lbl_Bod3
        '
        Me.lbl_Bod3.Height = 0.1875!
        Me.lbl_Bod3.HyperLink = Nothing
        Me.lbl_Bod3.Left = 0.375!
        Me.lbl_Bod3.MultiLine = False
        Me.lbl_Bod3.Name = "lbl_Bod3"
        Me.lbl_Bod3.Style = "text-align: right"
        Me.lbl_Bod3.Text = "Dosage:"
        Me.lbl_Bod3.Top = 0.8750001!
        Me.lbl_Bod3.Width = 0.6875!
        '
        'txt_Dosage
        '
        Me.txt_Dosage.Height = 0.1875!
        Me.txt_Dosage.Left = 1.125!
        Me.txt_Dosage.Name = "txt_Dosage"
        Me.txt_Dosage.Text = Nothing
        Me.txt_Dosage.Top = 0.8750001!
        Me.txt_Dosage.Width = 1.5625!
        '
        'txt_AdminTime
        '
        Me.txt_AdminTime.Height = 0.1875!
        Me.txt_AdminTime.Left = 2.75!
        Me.txt_AdminTime.Name = "txt_AdminTime"
        Me.txt_AdminTime.Text = Nothing
        Me.txt_AdminTime.Top = 0.8750001!
        Me.txt_AdminTime.Width = 0.75!
        '
        'lbl_Bod5
        '
        Me.lbl_Bod5.Height = 0.1875!
        Me.lbl_Bod5.HyperLink = Nothing
        Me.lbl_Bod5.Left = 4.9165!
        Me.lbl_Bod5.MultiLine = False
        Me.lbl_Bod5.Name = "lbl_Bod5"
        Me.lbl_Bod5.Style = "text-align: right"
        Me.lbl_Bod5.Text = "Stop:"
        Me.lbl_Bod5.Top = 0.8755!
        Me.lbl_Bod5.Width = 0.4375!
        '
        'txt_ExpDate
        '
        Me.txt_ExpDate.Height = 0.1875!
        Me.txt_ExpDate.Left = 5.4065!
        Me.txt_ExpDate.Name = "txt_ExpDate"
        Me.txt_ExpDate.Text = Nothing
        Me.txt_ExpDate.Top = 0.8755!
        Me.txt_ExpDate.Width = 0.75!
        '
        'lbl_Bod6
        '
        Me.lbl_Bod6.Height = 0.1875!
        Me.lbl_Bod6.HyperLink = Nothing
        Me.lbl_Bod6.Left = 3.604!
        Me.lbl_Bod6.MultiLine = False
        Me.lbl_Bod6.Name = "lbl_Bod6"
        Me.lbl_Bod6.Style = "text-align: right"
        Me.lbl_Bod6.Text = "Start:"
        Me.lbl_Bod6.Top = 0.8750001!
        Me.lbl_Bod6.Width = 0.4475002!
        '
        'txt_BroughtDate
        '
        Me.txt_BroughtDate.Height = 0.1875!
        Me.txt_BroughtDate.Left = 4.1035!
        Me.txt_BroughtDate.Name = "txt_BroughtDate"
        Me.txt_BroughtDate.Text = Nothing
        Me.txt_BroughtDate.Top = 0.8755!
        Me.txt_BroughtDate.Width = 0.75!
        '
        'lbl_Bod7
        '
        Me.lbl_Bod7.Height = 0.1875!
        Me.lbl_Bod7.HyperLink = Nothing
        Me.lbl_Bod7.Left = 0.0625!
        Me.lbl_Bod7.MultiLine = False
        Me.lbl_Bod7.Name = "lbl_Bod7"
        Me.lbl_Bod7.Style = ""
        Me.lbl_Bod7.Text = "Instructions:"
        Me.lbl_Bod7.Top = 1.1245!
        Me.lbl_Bod7.Width = 0.8125!
        '
        'txt_Instructions
        '
        Me.txt_Instructions.Height = 0.1875!
        Me.txt_Instructions.Left = 0.9375!
        Me.txt_Instructions.Name = "txt_Instructions"
        Me.txt_Instructions.Text = Nothing
        Me.txt_Instructions.Top = 1.125!
        Me.txt_Instructions.Width = 6.25!
        '
        'txt_Route
        '
        Me.txt_Route.Height = 0.1875!
        Me.txt_Route.Left = 6.2955!
        Me.txt_Route.Name = "txt_Route"
        Me.txt_Route.Text = Nothing
        Me.txt_Route.Top = 0.8755!
        Me.txt_Route.Width = 0.8920002!
        '
        'chk_PhysSig
        '
        Me.chk_PhysSig.Height = 0.2!
        Me.chk_PhysSig.Left = 0.875!
        Me.chk_PhysSig.Name = "chk_PhysSig"
        Me.chk_PhysSig.Style = ""
        Me.chk_PhysSig.Text = "Physician's signature is on file"
        Me.chk_PhysSig.Top = 0.437!
        Me.chk_PhysSig.Width = 2.25!
        '
        'chk_ParentSig
        '
        Me.chk_ParentSig.Height = 0.2!
        Me.chk_ParentSig.Left = 3.5!
        Me.chk_ParentSig.Name = "chk_ParentSig"
        Me.chk_ParentSig.Style = ""
        Me.chk_ParentSig.Text = "Parent's signature is on file"
        Me.chk_ParentSig.Top = 0.437!
        Me.chk_ParentSig.Width = 2.25!
        '
        'chk_StudTakeHome
        '
        Me.chk_StudTakeHome.Height = 0.2!
        Me.chk_StudTakeHome.Left = 0.875!
        Me.chk_StudTakeHome.Name = "chk_StudTakeHome"
        Me.chk_StudTakeHome.Style = ""
        Me.chk_StudTakeHome.Text = "Student may take med home"
        Me.chk_StudTakeHome.Top = 0.637!
        Me.chk_StudTakeHome.Width = 2.25!
        '
        'chk_SHARS
        '
        Me.chk_SHARS.Height = 0.2!
        Me.chk_SHARS.Left = 3.5!
        Me.chk_SHARS.Name = "chk_SHARS"
        Me.chk_SHARS.Style = ""
        Me.chk_SHARS.Text = "SHARS Reimbusable"
        Me.chk_SHARS.Top = 0.637!
        Me.chk_SHARS.Width = 2.25!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptSubMedsLstSumry
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.3!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
                    "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Bod1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Med, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Strength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Dosage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_AdminTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ExpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BroughtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Instructions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Route, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_PhysSig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_ParentSig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_StudTakeHome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_SHARS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Bod1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Med As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Strength As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Dosage As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_AdminTime As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_ExpDate As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_BroughtDate As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Bod7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Instructions As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents txt_Route As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents chk_PhysSig As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_ParentSig As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_StudTakeHome As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents chk_SHARS As GrapeCity.ActiveReports.SectionReportModel.CheckBox
End Class
