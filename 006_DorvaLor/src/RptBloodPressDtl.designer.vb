<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptBloodPressDtl
    Inherits NABaseSubRpt

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    <Global.System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptBloodPressDtl))
            Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
            Me.lbl_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.txt_By = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
            Me.lbl_Pulse = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.txt_BP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
            Me.lbl_Result = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.txt_Disp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
            Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
            Me.GrpHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
            Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.Label12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.Label15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.Label16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.Label17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
            Me.GrpFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
            CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txt_By, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.lbl_Pulse, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.lbl_Result, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
            '
            'Detail
            '
            Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date, Me.txt_By, Me.lbl_Pulse, Me.txt_BP, Me.lbl_Result, Me.txt_Disp, Me.txt_Notes})
            Me.Detail.Height = 0.3125001!
            Me.Detail.Name = "Detail"
            '
            'lbl_Date
            '
            Me.lbl_Date.Height = 0.1875!
            Me.lbl_Date.HyperLink = Nothing
            Me.lbl_Date.Left = 0!
            Me.lbl_Date.MultiLine = False
            Me.lbl_Date.Name = "lbl_Date"
            Me.lbl_Date.Style = "text-align: center"
            Me.lbl_Date.Text = Nothing
            Me.lbl_Date.Top = 0.0625!
            Me.lbl_Date.Width = 0.75!
            '
            'txt_By
            '
            Me.txt_By.CanShrink = True
            Me.txt_By.Height = 0.1875!
            Me.txt_By.Left = 0.8125!
            Me.txt_By.Name = "txt_By"
            Me.txt_By.Style = "ddo-char-set: 0"
            Me.txt_By.Text = Nothing
            Me.txt_By.Top = 0.0625!
            Me.txt_By.Width = 1.3125!
            '
            'lbl_Pulse
            '
            Me.lbl_Pulse.Height = 0.1875!
            Me.lbl_Pulse.HyperLink = Nothing
            Me.lbl_Pulse.Left = 3.0625!
            Me.lbl_Pulse.MultiLine = False
            Me.lbl_Pulse.Name = "lbl_Pulse"
            Me.lbl_Pulse.Style = "text-align: center"
            Me.lbl_Pulse.Text = Nothing
            Me.lbl_Pulse.Top = 0.0625!
            Me.lbl_Pulse.Width = 0.625!
            '
            'txt_BP
            '
            Me.txt_BP.CanShrink = True
            Me.txt_BP.Height = 0.1875!
            Me.txt_BP.Left = 2.187!
            Me.txt_BP.Name = "txt_BP"
            Me.txt_BP.Style = "text-align: center; ddo-char-set: 0"
            Me.txt_BP.Text = Nothing
            Me.txt_BP.Top = 0.062!
            Me.txt_BP.Width = 0.8125!
            '
            'lbl_Result
            '
            Me.lbl_Result.Height = 0.1875!
            Me.lbl_Result.HyperLink = Nothing
            Me.lbl_Result.Left = 3.75!
            Me.lbl_Result.Name = "lbl_Result"
            Me.lbl_Result.Style = "text-align: center"
            Me.lbl_Result.Text = Nothing
            Me.lbl_Result.Top = 0.0625!
            Me.lbl_Result.Width = 0.6875!
            '
            'txt_Disp
            '
            Me.txt_Disp.CanShrink = True
            Me.txt_Disp.Height = 0.1875!
            Me.txt_Disp.Left = 4.5!
            Me.txt_Disp.Name = "txt_Disp"
            Me.txt_Disp.Style = "text-align: center; ddo-char-set: 0"
            Me.txt_Disp.Text = Nothing
            Me.txt_Disp.Top = 0.0625!
            Me.txt_Disp.Width = 0.8125!
            '
            'txt_Notes
            '
            Me.txt_Notes.CanShrink = True
            Me.txt_Notes.Height = 0.1875!
            Me.txt_Notes.Left = 5.375!
            Me.txt_Notes.Name = "txt_Notes"
            Me.txt_Notes.Style = "ddo-char-set: 0"
            Me.txt_Notes.Text = Nothing
            Me.txt_Notes.Top = 0.0625!
            Me.txt_Notes.Width = 1.875!
            '
            'GrpHdr
            '
            Me.GrpHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label12, Me.Label15, Me.Label16, Me.Label17})
            Me.GrpHdr.Height = 0.4375!
            Me.GrpHdr.Name = "GrpHdr"
            '
            'Label8
            '
            Me.Label8.Height = 0.1875!
            Me.Label8.HyperLink = Nothing
            Me.Label8.Left = 0.8125!
            Me.Label8.MultiLine = False
            Me.Label8.Name = "Label8"
            Me.Label8.Style = "font-weight: bold; text-align: left"
            Me.Label8.Text = "Screened by"
            Me.Label8.Top = 0.25!
            Me.Label8.Width = 1.3125!
            '
            'Label9
            '
            Me.Label9.Height = 0.1875!
            Me.Label9.HyperLink = Nothing
            Me.Label9.Left = 4.5!
            Me.Label9.MultiLine = False
            Me.Label9.Name = "Label9"
            Me.Label9.Style = "font-weight: bold; text-align: center"
            Me.Label9.Text = "Disposition"
            Me.Label9.Top = 0.25!
            Me.Label9.Width = 0.875!
            '
            'Label10
            '
            Me.Label10.Height = 0.1875!
            Me.Label10.HyperLink = Nothing
            Me.Label10.Left = 0!
            Me.Label10.MultiLine = False
            Me.Label10.Name = "Label10"
            Me.Label10.Style = "font-weight: bold; text-align: center"
            Me.Label10.Text = "   Date   "
            Me.Label10.Top = 0.25!
            Me.Label10.Width = 0.75!
            '
            'Label11
            '
            Me.Label11.Height = 0.1875!
            Me.Label11.HyperLink = Nothing
            Me.Label11.Left = 2.1875!
            Me.Label11.MultiLine = False
            Me.Label11.Name = "Label11"
            Me.Label11.Style = "font-weight: bold; text-align: center"
            Me.Label11.Text = "Blood Pr."
            Me.Label11.Top = 0.25!
            Me.Label11.Width = 0.8125!
            '
            'Label12
            '
            Me.Label12.Height = 0.1875!
            Me.Label12.HyperLink = Nothing
            Me.Label12.Left = 3.75!
            Me.Label12.MultiLine = False
            Me.Label12.Name = "Label12"
            Me.Label12.Style = "font-weight: bold; text-align: center"
            Me.Label12.Text = "Result"
            Me.Label12.Top = 0.25!
            Me.Label12.Width = 0.6875!
            '
            'Label15
            '
            Me.Label15.Height = 0.25!
            Me.Label15.HyperLink = Nothing
            Me.Label15.Left = 0!
            Me.Label15.MultiLine = False
            Me.Label15.Name = "Label15"
            Me.Label15.Style = "font-size: 12pt; font-weight: bold"
            Me.Label15.Text = "Screenings: Blood Pressure"
            Me.Label15.Top = 0!
            Me.Label15.Width = 2.8125!
            '
            'Label16
            '
            Me.Label16.Height = 0.1875!
            Me.Label16.HyperLink = Nothing
            Me.Label16.Left = 3.0625!
            Me.Label16.MultiLine = False
            Me.Label16.Name = "Label16"
            Me.Label16.Style = "font-weight: bold; text-align: center"
            Me.Label16.Text = "Pulse"
            Me.Label16.Top = 0.25!
            Me.Label16.Width = 0.625!
            '
            'Label17
            '
            Me.Label17.Height = 0.1875!
            Me.Label17.HyperLink = Nothing
            Me.Label17.Left = 5.4375!
            Me.Label17.MultiLine = False
            Me.Label17.Name = "Label17"
            Me.Label17.Style = "font-weight: bold; text-align: center"
            Me.Label17.Text = "Notes"
            Me.Label17.Top = 0.25!
            Me.Label17.Width = 0.75!
            '
            'GrpFtr
            '
            Me.GrpFtr.Height = 0.01041667!
            Me.GrpFtr.Name = "GrpFtr"
            '
            'RptBloodPressDtl
            '
            Me.MasterReport = False
            Me.PageSettings.PaperHeight = 11.0!
            Me.PageSettings.PaperWidth = 8.5!
            Me.PrintWidth = 7.291667!
            Me.Sections.Add(Me.GrpHdr)
            Me.Sections.Add(Me.Detail)
            Me.Sections.Add(Me.GrpFtr)
            Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                        "l; font-size: 10pt; color: Black", "Normal"))
            Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
            Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                        "lic", "Heading2", "Normal"))
            Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
            CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.txt_By, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.lbl_Pulse, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.lbl_Result, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

        End Sub
    Friend WithEvents GrpHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_By As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Pulse As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_BP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Result As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Disp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
