<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class RptVisit_Privacy
    Inherits NABaseRpt

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not ARcomponents Is Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptVisit_Privacy))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Bod1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Bod4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TimeIn = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TimeOut = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_VType = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PrivacyDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        CType(Me.lbl_Bod1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Bod4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TimeIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_VType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7708333!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Bod1, Me.lbl_Bod2, Me.lbl_Bod3, Me.lbl_Bod4, Me.txt_Date, Me.txt_TimeIn, Me.txt_TimeOut, Me.txt_VType, Me.txt_StudentName, Me.PrivacyDtl})
        Me.Detail.Height = 0.7083333!
        Me.Detail.Name = "Detail"
        '
        'lbl_Bod1
        '
        Me.lbl_Bod1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.lbl_Bod1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Bod1.HyperLink = Nothing
        Me.lbl_Bod1.Location = CType(resources.GetObject("lbl_Bod1.Location"), System.Drawing.PointF)
        Me.lbl_Bod1.MultiLine = False
        Me.lbl_Bod1.Name = "lbl_Bod1"
        Me.lbl_Bod1.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.lbl_Bod1.Text = "Date:"
        '
        'lbl_Bod2
        '
        Me.lbl_Bod2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.lbl_Bod2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Bod2.HyperLink = Nothing
        Me.lbl_Bod2.Location = CType(resources.GetObject("lbl_Bod2.Location"), System.Drawing.PointF)
        Me.lbl_Bod2.MultiLine = False
        Me.lbl_Bod2.Name = "lbl_Bod2"
        Me.lbl_Bod2.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.lbl_Bod2.Text = "Time In:"
        '
        'lbl_Bod3
        '
        Me.lbl_Bod3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.lbl_Bod3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Bod3.HyperLink = Nothing
        Me.lbl_Bod3.Location = CType(resources.GetObject("lbl_Bod3.Location"), System.Drawing.PointF)
        Me.lbl_Bod3.MultiLine = False
        Me.lbl_Bod3.Name = "lbl_Bod3"
        Me.lbl_Bod3.Size = New System.Drawing.SizeF(0.6875!, 0.1875!)
        Me.lbl_Bod3.Text = "Time Out:"
        '
        'lbl_Bod4
        '
        Me.lbl_Bod4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
        Me.lbl_Bod4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.lbl_Bod4.HyperLink = Nothing
        Me.lbl_Bod4.Location = CType(resources.GetObject("lbl_Bod4.Location"), System.Drawing.PointF)
        Me.lbl_Bod4.MultiLine = False
        Me.lbl_Bod4.Name = "lbl_Bod4"
        Me.lbl_Bod4.Size = New System.Drawing.SizeF(1.0!, 0.1875!)
        Me.lbl_Bod4.Text = "Visit Type:"
        '
        'txt_Date
        '
        Me.txt_Date.CanGrow = False
        Me.txt_Date.DistinctField = Nothing
        Me.txt_Date.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_Date.Location = CType(resources.GetObject("txt_Date.Location"), System.Drawing.PointF)
        Me.txt_Date.MultiLine = False
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.OutputFormat = Nothing
        Me.txt_Date.Size = New System.Drawing.SizeF(0.8125!, 0.1875!)
        Me.txt_Date.Text = Nothing
        '
        'txt_TimeIn
        '
        Me.txt_TimeIn.CanGrow = False
        Me.txt_TimeIn.DistinctField = Nothing
        Me.txt_TimeIn.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_TimeIn.Location = CType(resources.GetObject("txt_TimeIn.Location"), System.Drawing.PointF)
        Me.txt_TimeIn.MultiLine = False
        Me.txt_TimeIn.Name = "txt_TimeIn"
        Me.txt_TimeIn.OutputFormat = Nothing
        Me.txt_TimeIn.Size = New System.Drawing.SizeF(0.8125!, 0.1875!)
        Me.txt_TimeIn.Text = Nothing
        '
        'txt_TimeOut
        '
        Me.txt_TimeOut.CanGrow = False
        Me.txt_TimeOut.DistinctField = Nothing
        Me.txt_TimeOut.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_TimeOut.Location = CType(resources.GetObject("txt_TimeOut.Location"), System.Drawing.PointF)
        Me.txt_TimeOut.MultiLine = False
        Me.txt_TimeOut.Name = "txt_TimeOut"
        Me.txt_TimeOut.OutputFormat = Nothing
        Me.txt_TimeOut.Size = New System.Drawing.SizeF(0.8125!, 0.1875!)
        Me.txt_TimeOut.Text = Nothing
        '
        'txt_VType
        '
        Me.txt_VType.CanGrow = False
        Me.txt_VType.DistinctField = Nothing
        Me.txt_VType.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.txt_VType.Location = CType(resources.GetObject("txt_VType.Location"), System.Drawing.PointF)
        Me.txt_VType.MultiLine = False
        Me.txt_VType.Name = "txt_VType"
        Me.txt_VType.OutputFormat = Nothing
        Me.txt_VType.Size = New System.Drawing.SizeF(1.0!, 0.1875!)
        Me.txt_VType.Text = Nothing
        '
        'txt_StudentName
        '
        Me.txt_StudentName.CanGrow = False
        Me.txt_StudentName.DistinctField = Nothing
        Me.txt_StudentName.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
        Me.txt_StudentName.Location = CType(resources.GetObject("txt_StudentName.Location"), System.Drawing.PointF)
        Me.txt_StudentName.MultiLine = False
        Me.txt_StudentName.Name = "txt_StudentName"
        Me.txt_StudentName.OutputFormat = Nothing
        Me.txt_StudentName.Size = New System.Drawing.SizeF(2.9375!, 0.1875!)
        Me.txt_StudentName.Text = Nothing
        '
        'PrivacyDtl
        '
        Me.PrivacyDtl.CloseBorder = False
        Me.PrivacyDtl.Location = CType(resources.GetObject("PrivacyDtl.Location"), System.Drawing.PointF)
        Me.PrivacyDtl.Name = "PrivacyDtl"
        Me.PrivacyDtl.Report = Nothing
        Me.PrivacyDtl.Size = New System.Drawing.SizeF(6.375!, 0.1875!)
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label1})
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'Label1
        '
        Me.Label1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.Label1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.0!)
        Me.Label1.HyperLink = Nothing
        Me.Label1.Location = CType(resources.GetObject("Label1.Location"), System.Drawing.PointF)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.SizeF(3.6875!, 0.1875!)
        Me.Label1.Text = "* indicates privacy defaults used"
        '
        'RptVisit_Privacy
        '
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        CType(Me.lbl_Bod1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Bod4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TimeIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_VType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lbl_Bod1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Bod4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TimeIn As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TimeOut As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_VType As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents PrivacyDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
End Class
