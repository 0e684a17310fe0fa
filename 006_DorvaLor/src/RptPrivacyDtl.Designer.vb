<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptPrivacyDtl
    Inherits NABaseSubRpt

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

    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer 
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptPrivacyDtl))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_DateTime = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Type = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Nurse = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ForWhom = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Reason = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.GroupHeader1 = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GroupFooter1 = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.txt_DateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Nurse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ForWhom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Reason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_DateTime, Me.txt_Type, Me.txt_Nurse, Me.txt_ForWhom, Me.txt_Reason})
        Me.Detail.Height = 0.25!
        Me.Detail.Name = "Detail"
        '
        'txt_DateTime
        '
        Me.txt_DateTime.CanGrow = False
        Me.txt_DateTime.DistinctField = Nothing
        Me.txt_DateTime.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DateTime.Location = CType(resources.GetObject("txt_DateTime.Location"), System.Drawing.PointF)
        Me.txt_DateTime.MultiLine = False
        Me.txt_DateTime.Name = "txt_DateTime"
        Me.txt_DateTime.OutputFormat = Nothing
        Me.txt_DateTime.Size = New System.Drawing.SizeF(1.25!, 0.1875!)
        Me.txt_DateTime.Text = Nothing
        '
        'txt_Type
        '
        Me.txt_Type.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Type.CanGrow = False
        Me.txt_Type.DistinctField = Nothing
        Me.txt_Type.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Type.Location = CType(resources.GetObject("txt_Type.Location"), System.Drawing.PointF)
        Me.txt_Type.MultiLine = False
        Me.txt_Type.Name = "txt_Type"
        Me.txt_Type.OutputFormat = Nothing
        Me.txt_Type.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.txt_Type.Text = Nothing
        '
        'txt_Nurse
        '
        Me.txt_Nurse.CanGrow = False
        Me.txt_Nurse.DistinctField = Nothing
        Me.txt_Nurse.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nurse.Location = CType(resources.GetObject("txt_Nurse.Location"), System.Drawing.PointF)
        Me.txt_Nurse.MultiLine = False
        Me.txt_Nurse.Name = "txt_Nurse"
        Me.txt_Nurse.OutputFormat = Nothing
        Me.txt_Nurse.Size = New System.Drawing.SizeF(0.5625!, 0.1875!)
        Me.txt_Nurse.Text = Nothing
        '
        'txt_ForWhom
        '
        Me.txt_ForWhom.DistinctField = Nothing
        Me.txt_ForWhom.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ForWhom.Location = CType(resources.GetObject("txt_ForWhom.Location"), System.Drawing.PointF)
        Me.txt_ForWhom.Name = "txt_ForWhom"
        Me.txt_ForWhom.OutputFormat = Nothing
        Me.txt_ForWhom.Size = New System.Drawing.SizeF(1.3125!, 0.1875!)
        Me.txt_ForWhom.Text = Nothing
        '
        'txt_Reason
        '
        Me.txt_Reason.DistinctField = Nothing
        Me.txt_Reason.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Reason.Location = CType(resources.GetObject("txt_Reason.Location"), System.Drawing.PointF)
        Me.txt_Reason.Name = "txt_Reason"
        Me.txt_Reason.OutputFormat = Nothing
        Me.txt_Reason.Size = New System.Drawing.SizeF(2.3125!, 0.1875!)
        Me.txt_Reason.Text = Nothing
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.01041667!
        Me.PageFooter.Name = "PageFooter"
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label15, Me.Label16})
        Me.GroupHeader1.Height = 0.4375!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'Label8
        '
        Me.Label8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.Label8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
        Me.Label8.HyperLink = Nothing
        Me.Label8.Location = CType(resources.GetObject("Label8.Location"), System.Drawing.PointF)
        Me.Label8.MultiLine = False
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.SizeF(1.0625!, 0.1875!)
        Me.Label8.Text = "Date & Time"
        '
        'Label9
        '
        Me.Label9.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.Label9.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
        Me.Label9.HyperLink = Nothing
        Me.Label9.Location = CType(resources.GetObject("Label9.Location"), System.Drawing.PointF)
        Me.Label9.MultiLine = False
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.Label9.Text = "Type"
        '
        'Label10
        '
        Me.Label10.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.Label10.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
        Me.Label10.HyperLink = Nothing
        Me.Label10.Location = CType(resources.GetObject("Label10.Location"), System.Drawing.PointF)
        Me.Label10.MultiLine = False
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.SizeF(0.5625!, 0.1875!)
        Me.Label10.Text = "Nurse  "
        '
        'Label11
        '
        Me.Label11.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
        Me.Label11.HyperLink = Nothing
        Me.Label11.Location = CType(resources.GetObject("Label11.Location"), System.Drawing.PointF)
        Me.Label11.MultiLine = False
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.SizeF(1.3125!, 0.1875!)
        Me.Label11.Text = "  Reason"
        '
        'Label15
        '
        Me.Label15.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 12.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
        Me.Label15.HyperLink = Nothing
        Me.Label15.Location = CType(resources.GetObject("Label15.Location"), System.Drawing.PointF)
        Me.Label15.MultiLine = False
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.SizeF(2.125!, 0.25!)
        Me.Label15.Text = "Privacy Review"
        '
        'Label16
        '
        Me.Label16.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
        Me.Label16.HyperLink = Nothing
        Me.Label16.Location = CType(resources.GetObject("Label16.Location"), System.Drawing.PointF)
        Me.Label16.MultiLine = False
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.SizeF(1.3125!, 0.1875!)
        Me.Label16.Text = "  For Whom"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.0!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'RptPrivacyDtl
        '
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter)
        CType(Me.txt_DateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Nurse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ForWhom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Reason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents txt_DateTime As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Type As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Nurse As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_ForWhom As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Reason As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label16 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
