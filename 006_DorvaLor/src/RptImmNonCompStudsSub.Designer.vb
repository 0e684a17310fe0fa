<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptImmNonCompStudsSub
    Inherits NABaseSubRpt

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '''<summary> 
    '''Required by the ActiveReport Designer
    '''</summary>
    '''<remarks>
    '''This procedure is required by the ActiveReport Designer
    '''It can be modified using the ActiveReport Designer.
    '''Do not modify it using the code editor.
    '''</remarks>
    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptImmNonCompStudsSub))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_ImmType = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Descrip = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.txt_ImmType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Descrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_ImmType, Me.txt_Descrip})
        Me.Detail.Height = 0.1979167!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txt_ImmType
        '
        Me.txt_ImmType.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_ImmType.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ImmType.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_ImmType.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ImmType.Border.RightColor = System.Drawing.Color.Black
        Me.txt_ImmType.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ImmType.Border.TopColor = System.Drawing.Color.Black
        Me.txt_ImmType.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_ImmType.Height = 0.1875!
        Me.txt_ImmType.Left = 0.0!
        Me.txt_ImmType.Name = "txt_ImmType"
        Me.txt_ImmType.Style = "ddo-char-set: 0; "
        Me.txt_ImmType.Text = Nothing
        Me.txt_ImmType.Top = 0.0!
        Me.txt_ImmType.Width = 1.0!
        '
        'txt_Descrip
        '
        Me.txt_Descrip.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Descrip.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Descrip.Height = 0.1875!
        Me.txt_Descrip.Left = 1.0625!
        Me.txt_Descrip.Name = "txt_Descrip"
        Me.txt_Descrip.Style = "ddo-char-set: 0; "
        Me.txt_Descrip.Text = Nothing
        Me.txt_Descrip.Top = 0.0!
        Me.txt_Descrip.Width = 1.5625!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptImmNonCompStudsSub
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 2.635417!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
                    "nt-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.txt_ImmType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Descrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents txt_ImmType As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Descrip As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
