<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptHearingSumry
    Inherits NABaseRpt

    'NOTE: The following procedure is required by ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then ARcomponents.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    'NOTE: The following procedure is required by ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptHearingSumry))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NumScreened = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Failed = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Referred = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Transferred = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NoProblem = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Treatment = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NotExamined = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.txt_NotScreened = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NumScreened, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Failed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Transferred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoProblem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Treatment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotExamined, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NotScreened, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr9, Me.lbl_Hdr10, Me.lbl_Hdr7, Me.lbl_Hdr8, Me.lbl_Hdr11})
        Me.PageHeader.Height = 1.302083!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Location = CType(resources.GetObject("lbl_Hdr1.Location"), System.Drawing.PointF)
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Size = New System.Drawing.SizeF(0.8125!, 0.375!)
        Me.lbl_Hdr1.Text = "Grade"
        Me.lbl_Hdr1.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Location = CType(resources.GetObject("lbl_Hdr2.Location"), System.Drawing.PointF)
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Size = New System.Drawing.SizeF(0.9375!, 0.375!)
        Me.lbl_Hdr2.Text = "Total Number Screened"
        Me.lbl_Hdr2.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Location = CType(resources.GetObject("lbl_Hdr4.Location"), System.Drawing.PointF)
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Size = New System.Drawing.SizeF(0.9375!, 0.375!)
        Me.lbl_Hdr4.Text = "Number Failed"
        Me.lbl_Hdr4.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Location = CType(resources.GetObject("lbl_Hdr5.Location"), System.Drawing.PointF)
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Size = New System.Drawing.SizeF(0.9375!, 0.375!)
        Me.lbl_Hdr5.Text = "Number Referred"
        Me.lbl_Hdr5.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Location = CType(resources.GetObject("lbl_Hdr6.Location"), System.Drawing.PointF)
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Size = New System.Drawing.SizeF(0.9375!, 0.375!)
        Me.lbl_Hdr6.Text = "Number Transferred"
        Me.lbl_Hdr6.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr9
        '
        Me.lbl_Hdr9.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr9.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr9.HyperLink = Nothing
        Me.lbl_Hdr9.Location = CType(resources.GetObject("lbl_Hdr9.Location"), System.Drawing.PointF)
        Me.lbl_Hdr9.Name = "lbl_Hdr9"
        Me.lbl_Hdr9.Size = New System.Drawing.SizeF(0.9375!, 0.1875!)
        Me.lbl_Hdr9.Text = "Treatment"
        Me.lbl_Hdr9.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr10
        '
        Me.lbl_Hdr10.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr10.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr10.HyperLink = Nothing
        Me.lbl_Hdr10.Location = CType(resources.GetObject("lbl_Hdr10.Location"), System.Drawing.PointF)
        Me.lbl_Hdr10.Name = "lbl_Hdr10"
        Me.lbl_Hdr10.Size = New System.Drawing.SizeF(0.9375!, 0.375!)
        Me.lbl_Hdr10.Text = "Not Examined"
        Me.lbl_Hdr10.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Location = CType(resources.GetObject("lbl_Hdr7.Location"), System.Drawing.PointF)
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Size = New System.Drawing.SizeF(1.9375!, 0.1875!)
        Me.lbl_Hdr7.Text = "Specialist Exam"
        Me.lbl_Hdr7.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Location = CType(resources.GetObject("lbl_Hdr8.Location"), System.Drawing.PointF)
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Size = New System.Drawing.SizeF(1.0!, 0.1875!)
        Me.lbl_Hdr8.Text = "No Problem"
        Me.lbl_Hdr8.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr11
        '
        Me.lbl_Hdr11.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr11.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Hdr11.HyperLink = Nothing
        Me.lbl_Hdr11.Location = CType(resources.GetObject("lbl_Hdr11.Location"), System.Drawing.PointF)
        Me.lbl_Hdr11.Name = "lbl_Hdr11"
        Me.lbl_Hdr11.Size = New System.Drawing.SizeF(0.9375!, 0.375!)
        Me.lbl_Hdr11.Text = "Not Screened"
        Me.lbl_Hdr11.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_NumScreened, Me.txt_Failed, Me.txt_Referred, Me.txt_Transferred, Me.txt_NoProblem, Me.txt_Treatment, Me.txt_NotExamined, Me.Line2, Me.txt_NotScreened})
        Me.Detail.Height = 0.2604167!
        Me.Detail.Name = "Detail"
        '
        'txt_Grade
        '
        Me.txt_Grade.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.DistinctField = Nothing
        Me.txt_Grade.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_Grade.Location = CType(resources.GetObject("txt_Grade.Location"), System.Drawing.PointF)
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.OutputFormat = Nothing
        Me.txt_Grade.Size = New System.Drawing.SizeF(0.5625!, 0.1875!)
        Me.txt_Grade.Text = Nothing
        '
        'txt_NumScreened
        '
        Me.txt_NumScreened.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_NumScreened.CanGrow = False
        Me.txt_NumScreened.DistinctField = Nothing
        Me.txt_NumScreened.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_NumScreened.Location = CType(resources.GetObject("txt_NumScreened.Location"), System.Drawing.PointF)
        Me.txt_NumScreened.MultiLine = False
        Me.txt_NumScreened.Name = "txt_NumScreened"
        Me.txt_NumScreened.OutputFormat = Nothing
        Me.txt_NumScreened.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.txt_NumScreened.Text = Nothing
        '
        'txt_Failed
        '
        Me.txt_Failed.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_Failed.CanGrow = False
        Me.txt_Failed.DistinctField = Nothing
        Me.txt_Failed.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_Failed.Location = CType(resources.GetObject("txt_Failed.Location"), System.Drawing.PointF)
        Me.txt_Failed.MultiLine = False
        Me.txt_Failed.Name = "txt_Failed"
        Me.txt_Failed.OutputFormat = Nothing
        Me.txt_Failed.Size = New System.Drawing.SizeF(0.625!, 0.1875!)
        Me.txt_Failed.Text = Nothing
        '
        'txt_Referred
        '
        Me.txt_Referred.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_Referred.CanGrow = False
        Me.txt_Referred.DistinctField = Nothing
        Me.txt_Referred.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_Referred.Location = CType(resources.GetObject("txt_Referred.Location"), System.Drawing.PointF)
        Me.txt_Referred.MultiLine = False
        Me.txt_Referred.Name = "txt_Referred"
        Me.txt_Referred.OutputFormat = Nothing
        Me.txt_Referred.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.txt_Referred.Text = Nothing
        '
        'txt_Transferred
        '
        Me.txt_Transferred.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_Transferred.CanGrow = False
        Me.txt_Transferred.DistinctField = Nothing
        Me.txt_Transferred.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_Transferred.Location = CType(resources.GetObject("txt_Transferred.Location"), System.Drawing.PointF)
        Me.txt_Transferred.MultiLine = False
        Me.txt_Transferred.Name = "txt_Transferred"
        Me.txt_Transferred.OutputFormat = Nothing
        Me.txt_Transferred.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.txt_Transferred.Text = Nothing
        '
        'txt_NoProblem
        '
        Me.txt_NoProblem.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_NoProblem.CanGrow = False
        Me.txt_NoProblem.DistinctField = Nothing
        Me.txt_NoProblem.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_NoProblem.Location = CType(resources.GetObject("txt_NoProblem.Location"), System.Drawing.PointF)
        Me.txt_NoProblem.MultiLine = False
        Me.txt_NoProblem.Name = "txt_NoProblem"
        Me.txt_NoProblem.OutputFormat = Nothing
        Me.txt_NoProblem.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.txt_NoProblem.Text = Nothing
        '
        'txt_Treatment
        '
        Me.txt_Treatment.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_Treatment.CanGrow = False
        Me.txt_Treatment.DistinctField = Nothing
        Me.txt_Treatment.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_Treatment.Location = CType(resources.GetObject("txt_Treatment.Location"), System.Drawing.PointF)
        Me.txt_Treatment.MultiLine = False
        Me.txt_Treatment.Name = "txt_Treatment"
        Me.txt_Treatment.OutputFormat = Nothing
        Me.txt_Treatment.Size = New System.Drawing.SizeF(0.625!, 0.1875!)
        Me.txt_Treatment.Text = Nothing
        '
        'txt_NotExamined
        '
        Me.txt_NotExamined.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_NotExamined.CanGrow = False
        Me.txt_NotExamined.DistinctField = Nothing
        Me.txt_NotExamined.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_NotExamined.Location = CType(resources.GetObject("txt_NotExamined.Location"), System.Drawing.PointF)
        Me.txt_NotExamined.MultiLine = False
        Me.txt_NotExamined.Name = "txt_NotExamined"
        Me.txt_NotExamined.OutputFormat = Nothing
        Me.txt_NotExamined.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.txt_NotExamined.Text = Nothing
        '
        'Line2
        '
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.X1 = 8.0!
        Me.Line2.X2 = 8.0!
        Me.Line2.Y1 = 0.0!
        Me.Line2.Y2 = 0.3125!
        '
        'txt_NotScreened
        '
        Me.txt_NotScreened.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_NotScreened.CanGrow = False
        Me.txt_NotScreened.DistinctField = Nothing
        Me.txt_NotScreened.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_NotScreened.Location = CType(resources.GetObject("txt_NotScreened.Location"), System.Drawing.PointF)
        Me.txt_NotScreened.MultiLine = False
        Me.txt_NotScreened.Name = "txt_NotScreened"
        Me.txt_NotScreened.OutputFormat = Nothing
        Me.txt_NotScreened.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.txt_NotScreened.Text = Nothing
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptHearingSumry
        '
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 8.989583!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NumScreened, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Failed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Transferred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoProblem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Treatment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotExamined, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NotScreened, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NumScreened As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Failed As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Referred As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Transferred As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NoProblem As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Treatment As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NotExamined As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_NotScreened As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
