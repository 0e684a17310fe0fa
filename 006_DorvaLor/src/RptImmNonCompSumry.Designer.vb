<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RptImmNonCompSumry
    Inherits NABaseRpt

    'Report overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    'Required by the Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptImmNonCompSumry))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Immunization = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Num_NonComp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Pct_NonComp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.grp_Hdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_School = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Enrollment = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Enrollment_No = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.grp_Ftr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.lbl_Ftr_Students = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Ftr_Imms = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_TotalImms = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TotalStudents = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Immunization, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Num_NonComp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Pct_NonComp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_School, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Enrollment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Enrollment_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Ftr_Students, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Ftr_Imms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TotalImms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TotalStudents, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lin_Header2, Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3})
        Me.PageHeader.Height = 1.010417!
        Me.PageHeader.Name = "PageHeader"
        '
        'lin_Header2
        '
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 6.4375!
        Me.lin_Header2.Y1 = 1.0!
        Me.lin_Header2.Y2 = 1.0!
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Location = CType(resources.GetObject("lbl_Hdr1.Location"), System.Drawing.PointF)
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Size = New System.Drawing.SizeF(1.3125!, 0.1875!)
        Me.lbl_Hdr1.Text = "Immunization"
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Location = CType(resources.GetObject("lbl_Hdr2.Location"), System.Drawing.PointF)
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Size = New System.Drawing.SizeF(1.1875!, 0.1875!)
        Me.lbl_Hdr2.Text = "# Non-Compliant"
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Location = CType(resources.GetObject("lbl_Hdr3.Location"), System.Drawing.PointF)
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Size = New System.Drawing.SizeF(1.1875!, 0.1875!)
        Me.lbl_Hdr3.Text = "% Non-Compliant"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Immunization, Me.txt_Num_NonComp, Me.txt_Pct_NonComp})
        Me.Detail.Height = 0.25!
        Me.Detail.Name = "Detail"
        '
        'txt_Immunization
        '
        Me.txt_Immunization.DistinctField = Nothing
        Me.txt_Immunization.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Immunization.Location = CType(resources.GetObject("txt_Immunization.Location"), System.Drawing.PointF)
        Me.txt_Immunization.Name = "txt_Immunization"
        Me.txt_Immunization.OutputFormat = Nothing
        Me.txt_Immunization.Size = New System.Drawing.SizeF(1.3125!, 0.1875!)
        Me.txt_Immunization.Text = "Immunization"
        '
        'txt_Num_NonComp
        '
        Me.txt_Num_NonComp.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_Num_NonComp.CanGrow = False
        Me.txt_Num_NonComp.DistinctField = Nothing
        Me.txt_Num_NonComp.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Num_NonComp.Location = CType(resources.GetObject("txt_Num_NonComp.Location"), System.Drawing.PointF)
        Me.txt_Num_NonComp.MultiLine = False
        Me.txt_Num_NonComp.Name = "txt_Num_NonComp"
        Me.txt_Num_NonComp.OutputFormat = Nothing
        Me.txt_Num_NonComp.Size = New System.Drawing.SizeF(1.1875!, 0.1875!)
        Me.txt_Num_NonComp.Text = "0"
        '
        'txt_Pct_NonComp
        '
        Me.txt_Pct_NonComp.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_Pct_NonComp.CanGrow = False
        Me.txt_Pct_NonComp.DistinctField = Nothing
        Me.txt_Pct_NonComp.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pct_NonComp.Location = CType(resources.GetObject("txt_Pct_NonComp.Location"), System.Drawing.PointF)
        Me.txt_Pct_NonComp.MultiLine = False
        Me.txt_Pct_NonComp.Name = "txt_Pct_NonComp"
        Me.txt_Pct_NonComp.OutputFormat = Nothing
        Me.txt_Pct_NonComp.Size = New System.Drawing.SizeF(1.1875!, 0.1875!)
        Me.txt_Pct_NonComp.Text = "0"
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'grp_Hdr
        '
        Me.grp_Hdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_School, Me.lbl_Enrollment, Me.lbl_Enrollment_No})
        Me.grp_Hdr.GroupKeepTogether = GrapeCity.ActiveReports.SectionReportModel.GroupKeepTogether.All
        Me.grp_Hdr.Height = 0.28125!
        Me.grp_Hdr.KeepTogether = True
        Me.grp_Hdr.Name = "grp_Hdr"
        '
        'lbl_School
        '
        Me.lbl_School.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 12.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_School.HyperLink = Nothing
        Me.lbl_School.Location = CType(resources.GetObject("lbl_School.Location"), System.Drawing.PointF)
        Me.lbl_School.Name = "lbl_School"
        Me.lbl_School.Size = New System.Drawing.SizeF(3.8125!, 0.1875!)
        Me.lbl_School.Text = "School Name"
        '
        'lbl_Enrollment
        '
        Me.lbl_Enrollment.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Enrollment.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Enrollment.HyperLink = Nothing
        Me.lbl_Enrollment.Location = CType(resources.GetObject("lbl_Enrollment.Location"), System.Drawing.PointF)
        Me.lbl_Enrollment.Name = "lbl_Enrollment"
        Me.lbl_Enrollment.Size = New System.Drawing.SizeF(1.1875!, 0.1875!)
        Me.lbl_Enrollment.Text = "Enrollment:"
        '
        'lbl_Enrollment_No
        '
        Me.lbl_Enrollment_No.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Enrollment_No.HyperLink = Nothing
        Me.lbl_Enrollment_No.Location = CType(resources.GetObject("lbl_Enrollment_No.Location"), System.Drawing.PointF)
        Me.lbl_Enrollment_No.Name = "lbl_Enrollment_No"
        Me.lbl_Enrollment_No.Size = New System.Drawing.SizeF(0.9375!, 0.1875!)
        Me.lbl_Enrollment_No.Text = "0"
        '
        'grp_Ftr
        '
        Me.grp_Ftr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Ftr_Students, Me.lbl_Ftr_Imms, Me.txt_TotalImms, Me.txt_TotalStudents})
        Me.grp_Ftr.Height = 0.4479167!
        Me.grp_Ftr.Name = "grp_Ftr"
        '
        'lbl_Ftr_Students
        '
        Me.lbl_Ftr_Students.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Ftr_Students.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ftr_Students.HyperLink = Nothing
        Me.lbl_Ftr_Students.Location = CType(resources.GetObject("lbl_Ftr_Students.Location"), System.Drawing.PointF)
        Me.lbl_Ftr_Students.MultiLine = False
        Me.lbl_Ftr_Students.Name = "lbl_Ftr_Students"
        Me.lbl_Ftr_Students.Size = New System.Drawing.SizeF(1.5!, 0.1875!)
        Me.lbl_Ftr_Students.Text = "Total Students (# / %):"
        '
        'lbl_Ftr_Imms
        '
        Me.lbl_Ftr_Imms.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Ftr_Imms.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ftr_Imms.HyperLink = Nothing
        Me.lbl_Ftr_Imms.Location = CType(resources.GetObject("lbl_Ftr_Imms.Location"), System.Drawing.PointF)
        Me.lbl_Ftr_Imms.MultiLine = False
        Me.lbl_Ftr_Imms.Name = "lbl_Ftr_Imms"
        Me.lbl_Ftr_Imms.Size = New System.Drawing.SizeF(2.0!, 0.1875!)
        Me.lbl_Ftr_Imms.Text = "Total Immunizations (# / %):"
        '
        'txt_TotalImms
        '
        Me.txt_TotalImms.DistinctField = Nothing
        Me.txt_TotalImms.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TotalImms.Location = CType(resources.GetObject("txt_TotalImms.Location"), System.Drawing.PointF)
        Me.txt_TotalImms.MultiLine = False
        Me.txt_TotalImms.Name = "txt_TotalImms"
        Me.txt_TotalImms.OutputFormat = Nothing
        Me.txt_TotalImms.Size = New System.Drawing.SizeF(1.4375!, 0.1875!)
        Me.txt_TotalImms.Text = "0 / 0"
        '
        'txt_TotalStudents
        '
        Me.txt_TotalStudents.DistinctField = Nothing
        Me.txt_TotalStudents.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TotalStudents.Location = CType(resources.GetObject("txt_TotalStudents.Location"), System.Drawing.PointF)
        Me.txt_TotalStudents.MultiLine = False
        Me.txt_TotalStudents.Name = "txt_TotalStudents"
        Me.txt_TotalStudents.OutputFormat = Nothing
        Me.txt_TotalStudents.Size = New System.Drawing.SizeF(1.1875!, 0.1875!)
        Me.txt_TotalStudents.Text = "0 / 0"
        '
        'Page Settings
        '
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
        Me.Sections.Add(Me.grp_Hdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.grp_Ftr)
        Me.Sections.Add(Me.PageFooter)
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Immunization, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Num_NonComp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Pct_NonComp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_School, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Enrollment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Enrollment_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Ftr_Students, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Ftr_Imms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TotalImms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TotalStudents, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents grp_Hdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents grp_Ftr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Immunization As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Num_NonComp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Pct_NonComp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_School As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Enrollment As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Enrollment_No As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Ftr_Students As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Ftr_Imms As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_TotalImms As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TotalStudents As GrapeCity.ActiveReports.SectionReportModel.TextBox
End Class
