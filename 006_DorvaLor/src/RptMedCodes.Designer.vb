<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RptMedCodes

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Friend WithEvents GrpHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_MedCode As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NoStuds As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NoMins As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NoStudsTot As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_NoMinsTot As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lblFtr As GrapeCity.ActiveReports.SectionReportModel.Label
    Private ARcomponents As System.ComponentModel.IContainer  'AR.net

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptMedCodes))
        PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_MedCode = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NoStuds = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NoMins = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        GrpHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        GrpFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.txt_NoStudsTot = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NoMinsTot = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lblFtr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_MedCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoStuds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoStudsTot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NoMinsTot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFtr, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr3, Me.lbl_Hdr2, Me.lbl_Hdr1, Me.lin_Header2})
        PageHeader.Height = 1.020833!
        PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Location = CType(resources.GetObject("lbl_Hdr3.Location"), System.Drawing.PointF)
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Size = New System.Drawing.SizeF(1.3125!, 0.1875!)
        Me.lbl_Hdr3.Text = "# Minutes"
        Me.lbl_Hdr3.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.lbl_Hdr2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Location = CType(resources.GetObject("lbl_Hdr2.Location"), System.Drawing.PointF)
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Size = New System.Drawing.SizeF(1.0625!, 0.1875!)
        Me.lbl_Hdr2.Text = "# Students Seen"
        Me.lbl_Hdr2.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Location = CType(resources.GetObject("lbl_Hdr1.Location"), System.Drawing.PointF)
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Size = New System.Drawing.SizeF(3.625!, 0.1875!)
        Me.lbl_Hdr1.Text = "Medical Code"
        Me.lbl_Hdr1.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'lin_Header2
        '
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 6.125!
        Me.lin_Header2.Y1 = 1.0!
        Me.lin_Header2.Y2 = 1.0!
        '
        'Detail
        '
        Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_MedCode, Me.txt_NoStuds, Me.txt_NoMins})
        Detail.Height = 0.28125!
        Detail.Name = "Detail"
        '
        'txt_MedCode
        '
        Me.txt_MedCode.CanGrow = False
        Me.txt_MedCode.DistinctField = Nothing
        Me.txt_MedCode.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_MedCode.Location = CType(resources.GetObject("txt_MedCode.Location"), System.Drawing.PointF)
        Me.txt_MedCode.MultiLine = False
        Me.txt_MedCode.Name = "txt_MedCode"
        Me.txt_MedCode.OutputFormat = Nothing
        Me.txt_MedCode.Size = New System.Drawing.SizeF(3.625!, 0.1875!)
        Me.txt_MedCode.Text = Nothing
        '
        'txt_NoStuds
        '
        Me.txt_NoStuds.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_NoStuds.CanGrow = False
        Me.txt_NoStuds.DistinctField = Nothing
        Me.txt_NoStuds.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NoStuds.Location = CType(resources.GetObject("txt_NoStuds.Location"), System.Drawing.PointF)
        Me.txt_NoStuds.MultiLine = False
        Me.txt_NoStuds.Name = "txt_NoStuds"
        Me.txt_NoStuds.OutputFormat = Nothing
        Me.txt_NoStuds.Size = New System.Drawing.SizeF(0.8125!, 0.1875!)
        Me.txt_NoStuds.Text = Nothing
        '
        'txt_NoMins
        '
        Me.txt_NoMins.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_NoMins.CanGrow = False
        Me.txt_NoMins.DistinctField = Nothing
        Me.txt_NoMins.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NoMins.Location = CType(resources.GetObject("txt_NoMins.Location"), System.Drawing.PointF)
        Me.txt_NoMins.MultiLine = False
        Me.txt_NoMins.Name = "txt_NoMins"
        Me.txt_NoMins.OutputFormat = Nothing
        Me.txt_NoMins.Size = New System.Drawing.SizeF(1.0625!, 0.1875!)
        Me.txt_NoMins.Text = Nothing
        '
        'PageFooter
        '
        PageFooter.Height = 0.25!
        PageFooter.Name = "PageFooter"
        '
        'GrpHdr
        '
        GrpHdr.Height = 0!
        GrpHdr.Name = "GrpHdr"
        '
        'GrpFtr
        '
        GrpFtr.CanGrow = False
        GrpFtr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_NoStudsTot, Me.txt_NoMinsTot, Me.Line2, Me.lblFtr})
        GrpFtr.Height = 0.34375!
        GrpFtr.KeepTogether = True
        GrpFtr.Name = "GrpFtr"
        '
        'txt_NoStudsTot
        '
        Me.txt_NoStudsTot.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_NoStudsTot.CanGrow = False
        Me.txt_NoStudsTot.DistinctField = Nothing
        Me.txt_NoStudsTot.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NoStudsTot.Location = CType(resources.GetObject("txt_NoStudsTot.Location"), System.Drawing.PointF)
        Me.txt_NoStudsTot.MultiLine = False
        Me.txt_NoStudsTot.Name = "txt_NoStudsTot"
        Me.txt_NoStudsTot.OutputFormat = Nothing
        Me.txt_NoStudsTot.Size = New System.Drawing.SizeF(1.0!, 0.1875!)
        Me.txt_NoStudsTot.Text = Nothing
        '
        'txt_NoMinsTot
        '
        Me.txt_NoMinsTot.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.txt_NoMinsTot.CanGrow = False
        Me.txt_NoMinsTot.DistinctField = Nothing
        Me.txt_NoMinsTot.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NoMinsTot.Location = CType(resources.GetObject("txt_NoMinsTot.Location"), System.Drawing.PointF)
        Me.txt_NoMinsTot.MultiLine = False
        Me.txt_NoMinsTot.Name = "txt_NoMinsTot"
        Me.txt_NoMinsTot.OutputFormat = Nothing
        Me.txt_NoMinsTot.Size = New System.Drawing.SizeF(1.25!, 0.1875!)
        Me.txt_NoMinsTot.Text = Nothing
        '
        'Line2
        '
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.X1 = 3.625!
        Me.Line2.X2 = 6.125!
        Me.Line2.Y1 = 0.0625!
        Me.Line2.Y2 = 0.0625!
        '
        'lblFtr
        '
        Me.lblFtr.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.lblFtr.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFtr.HyperLink = Nothing
        Me.lblFtr.Location = CType(resources.GetObject("lblFtr.Location"), System.Drawing.PointF)
        Me.lblFtr.Name = "lblFtr"
        Me.lblFtr.Size = New System.Drawing.SizeF(0.625!, 0.1875!)
        Me.lblFtr.Text = "Total:"
        Me.lblFtr.VerticalAlignment = GrapeCity.ActiveReports.Document.Section.VerticalTextAlignment.Bottom
        '
        'RptMedCodes
        '
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(PageHeader)
        Me.Sections.Add(GrpHdr)
        Me.Sections.Add(Detail)
        Me.Sections.Add(GrpFtr)
        Me.Sections.Add(PageFooter)
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_MedCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoStuds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoStudsTot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NoMinsTot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFtr, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
