Partial Public Class RptChartHtWt
    Inherits NABaseRpt


    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptChartHtWt))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail
        Me.Img_Chart = New GrapeCity.ActiveReports.SectionReportModel.Picture
        Me.txt_Name = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date0 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age0 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt0 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht0 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI0 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Date8 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Age8 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Wt8 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Ht8 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_BMI8 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.PT_0 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_1 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_2 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_3 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_4 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_5 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_6 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_7 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_8 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_9 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_10 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_11 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_12 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_13 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PT_14 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H0 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H1 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H2 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H3 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H4 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H5 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H6 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H7 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H8 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H9 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H10 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H11 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H12 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H13 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_H14 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W0 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W1 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W2 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W3 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W4 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W5 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W6 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W7 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W8 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W9 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W10 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W11 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W12 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W13 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.pt_W14 = New GrapeCity.ActiveReports.SectionReportModel.Shape
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Age8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Wt8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Ht8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BMI8, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.0!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Img_Chart, Me.txt_Name, Me.txt_Date0, Me.txt_Age0, Me.txt_Wt0, Me.txt_Ht0, Me.txt_BMI0, Me.txt_Date1, Me.txt_Age1, Me.txt_Wt1, Me.txt_Ht1, Me.txt_BMI1, Me.txt_Date2, Me.txt_Age2, Me.txt_Wt2, Me.txt_Ht2, Me.txt_BMI2, Me.txt_Date3, Me.txt_Age3, Me.txt_Wt3, Me.txt_Ht3, Me.txt_BMI3, Me.txt_Date4, Me.txt_Age4, Me.txt_Wt4, Me.txt_Ht4, Me.txt_BMI4, Me.txt_Date5, Me.txt_Age5, Me.txt_Wt5, Me.txt_Ht5, Me.txt_BMI5, Me.txt_Date6, Me.txt_Age6, Me.txt_Wt6, Me.txt_Ht6, Me.txt_BMI6, Me.txt_Date7, Me.txt_Age7, Me.txt_Wt7, Me.txt_Ht7, Me.txt_BMI7, Me.txt_Date8, Me.txt_Age8, Me.txt_Wt8, Me.txt_Ht8, Me.txt_BMI8, Me.PT_0, Me.PT_1, Me.PT_2, Me.PT_3, Me.PT_4, Me.PT_5, Me.PT_6, Me.PT_7, Me.PT_8, Me.PT_9, Me.PT_10, Me.PT_11, Me.PT_12, Me.PT_13, Me.PT_14, Me.pt_H0, Me.pt_H1, Me.pt_H2, Me.pt_H3, Me.pt_H4, Me.pt_H5, Me.pt_H6, Me.pt_H7, Me.pt_H8, Me.pt_H9, Me.pt_H10, Me.pt_H11, Me.pt_H12, Me.pt_H13, Me.pt_H14, Me.pt_W0, Me.pt_W1, Me.pt_W2, Me.pt_W3, Me.pt_W4, Me.pt_W5, Me.pt_W6, Me.pt_W7, Me.pt_W8, Me.pt_W9, Me.pt_W10, Me.pt_W11, Me.pt_W12, Me.pt_W13, Me.pt_W14})
        Me.Detail.Height = 9.854167!
        Me.Detail.Name = "Detail"
        '
        'Img_Chart
        '
        Me.Img_Chart.HyperLink = Nothing
        Me.Img_Chart.Image = Nothing
        Me.Img_Chart.LineColor = System.Drawing.Color.Black
        Me.Img_Chart.LineWeight = 1.0!
        Me.Img_Chart.Location = CType(resources.GetObject("Img_Chart.Location"), System.Drawing.PointF)
        Me.Img_Chart.Name = "Img_Chart"
        Me.Img_Chart.PictureAlignment = GrapeCity.ActiveReports.SectionReportModel.PictureAlignment.TopLeft
        Me.Img_Chart.Size = New System.Drawing.SizeF(7.5625!, 9.875!)
        '
        'txt_Name
        '
        Me.txt_Name.CanGrow = False
        Me.txt_Name.DistinctField = Nothing
        Me.txt_Name.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Name.Location = CType(resources.GetObject("txt_Name.Location"), System.Drawing.PointF)
        Me.txt_Name.MultiLine = False
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.OutputFormat = Nothing
        Me.txt_Name.Size = New System.Drawing.SizeF(3.5625!, 0.1666667!)
        Me.txt_Name.Text = "Name:     DOB:"
        '
        'txt_Date0
        '
        Me.txt_Date0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date0.CanGrow = False
        Me.txt_Date0.DistinctField = Nothing
        Me.txt_Date0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date0.Location = CType(resources.GetObject("txt_Date0.Location"), System.Drawing.PointF)
        Me.txt_Date0.MultiLine = False
        Me.txt_Date0.Name = "txt_Date0"
        Me.txt_Date0.OutputFormat = Nothing
        Me.txt_Date0.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date0.Text = Nothing
        '
        'txt_Age0
        '
        Me.txt_Age0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age0.CanGrow = False
        Me.txt_Age0.DistinctField = Nothing
        Me.txt_Age0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age0.Location = CType(resources.GetObject("txt_Age0.Location"), System.Drawing.PointF)
        Me.txt_Age0.MultiLine = False
        Me.txt_Age0.Name = "txt_Age0"
        Me.txt_Age0.OutputFormat = Nothing
        Me.txt_Age0.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age0.Text = Nothing
        '
        'txt_Wt0
        '
        Me.txt_Wt0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt0.CanGrow = False
        Me.txt_Wt0.DistinctField = Nothing
        Me.txt_Wt0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt0.Location = CType(resources.GetObject("txt_Wt0.Location"), System.Drawing.PointF)
        Me.txt_Wt0.MultiLine = False
        Me.txt_Wt0.Name = "txt_Wt0"
        Me.txt_Wt0.OutputFormat = Nothing
        Me.txt_Wt0.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt0.Text = Nothing
        '
        'txt_Ht0
        '
        Me.txt_Ht0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht0.CanGrow = False
        Me.txt_Ht0.DistinctField = Nothing
        Me.txt_Ht0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht0.Location = CType(resources.GetObject("txt_Ht0.Location"), System.Drawing.PointF)
        Me.txt_Ht0.MultiLine = False
        Me.txt_Ht0.Name = "txt_Ht0"
        Me.txt_Ht0.OutputFormat = Nothing
        Me.txt_Ht0.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht0.Text = Nothing
        '
        'txt_BMI0
        '
        Me.txt_BMI0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI0.CanGrow = False
        Me.txt_BMI0.DistinctField = Nothing
        Me.txt_BMI0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI0.Location = CType(resources.GetObject("txt_BMI0.Location"), System.Drawing.PointF)
        Me.txt_BMI0.MultiLine = False
        Me.txt_BMI0.Name = "txt_BMI0"
        Me.txt_BMI0.OutputFormat = Nothing
        Me.txt_BMI0.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI0.Text = Nothing
        '
        'txt_Date1
        '
        Me.txt_Date1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date1.CanGrow = False
        Me.txt_Date1.DistinctField = Nothing
        Me.txt_Date1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date1.Location = CType(resources.GetObject("txt_Date1.Location"), System.Drawing.PointF)
        Me.txt_Date1.MultiLine = False
        Me.txt_Date1.Name = "txt_Date1"
        Me.txt_Date1.OutputFormat = Nothing
        Me.txt_Date1.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date1.Text = Nothing
        '
        'txt_Age1
        '
        Me.txt_Age1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age1.CanGrow = False
        Me.txt_Age1.DistinctField = Nothing
        Me.txt_Age1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age1.Location = CType(resources.GetObject("txt_Age1.Location"), System.Drawing.PointF)
        Me.txt_Age1.MultiLine = False
        Me.txt_Age1.Name = "txt_Age1"
        Me.txt_Age1.OutputFormat = Nothing
        Me.txt_Age1.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age1.Text = Nothing
        '
        'txt_Wt1
        '
        Me.txt_Wt1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt1.CanGrow = False
        Me.txt_Wt1.DistinctField = Nothing
        Me.txt_Wt1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt1.Location = CType(resources.GetObject("txt_Wt1.Location"), System.Drawing.PointF)
        Me.txt_Wt1.MultiLine = False
        Me.txt_Wt1.Name = "txt_Wt1"
        Me.txt_Wt1.OutputFormat = Nothing
        Me.txt_Wt1.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt1.Text = Nothing
        '
        'txt_Ht1
        '
        Me.txt_Ht1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht1.CanGrow = False
        Me.txt_Ht1.DistinctField = Nothing
        Me.txt_Ht1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht1.Location = CType(resources.GetObject("txt_Ht1.Location"), System.Drawing.PointF)
        Me.txt_Ht1.MultiLine = False
        Me.txt_Ht1.Name = "txt_Ht1"
        Me.txt_Ht1.OutputFormat = Nothing
        Me.txt_Ht1.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht1.Text = Nothing
        '
        'txt_BMI1
        '
        Me.txt_BMI1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI1.CanGrow = False
        Me.txt_BMI1.DistinctField = Nothing
        Me.txt_BMI1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI1.Location = CType(resources.GetObject("txt_BMI1.Location"), System.Drawing.PointF)
        Me.txt_BMI1.MultiLine = False
        Me.txt_BMI1.Name = "txt_BMI1"
        Me.txt_BMI1.OutputFormat = Nothing
        Me.txt_BMI1.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI1.Text = Nothing
        '
        'txt_Date2
        '
        Me.txt_Date2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date2.CanGrow = False
        Me.txt_Date2.DistinctField = Nothing
        Me.txt_Date2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date2.Location = CType(resources.GetObject("txt_Date2.Location"), System.Drawing.PointF)
        Me.txt_Date2.MultiLine = False
        Me.txt_Date2.Name = "txt_Date2"
        Me.txt_Date2.OutputFormat = Nothing
        Me.txt_Date2.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date2.Text = Nothing
        '
        'txt_Age2
        '
        Me.txt_Age2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age2.CanGrow = False
        Me.txt_Age2.DistinctField = Nothing
        Me.txt_Age2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age2.Location = CType(resources.GetObject("txt_Age2.Location"), System.Drawing.PointF)
        Me.txt_Age2.MultiLine = False
        Me.txt_Age2.Name = "txt_Age2"
        Me.txt_Age2.OutputFormat = Nothing
        Me.txt_Age2.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age2.Text = Nothing
        '
        'txt_Wt2
        '
        Me.txt_Wt2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt2.CanGrow = False
        Me.txt_Wt2.DistinctField = Nothing
        Me.txt_Wt2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt2.Location = CType(resources.GetObject("txt_Wt2.Location"), System.Drawing.PointF)
        Me.txt_Wt2.MultiLine = False
        Me.txt_Wt2.Name = "txt_Wt2"
        Me.txt_Wt2.OutputFormat = Nothing
        Me.txt_Wt2.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt2.Text = Nothing
        '
        'txt_Ht2
        '
        Me.txt_Ht2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht2.CanGrow = False
        Me.txt_Ht2.DistinctField = Nothing
        Me.txt_Ht2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht2.Location = CType(resources.GetObject("txt_Ht2.Location"), System.Drawing.PointF)
        Me.txt_Ht2.MultiLine = False
        Me.txt_Ht2.Name = "txt_Ht2"
        Me.txt_Ht2.OutputFormat = Nothing
        Me.txt_Ht2.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht2.Text = Nothing
        '
        'txt_BMI2
        '
        Me.txt_BMI2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI2.CanGrow = False
        Me.txt_BMI2.DistinctField = Nothing
        Me.txt_BMI2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI2.Location = CType(resources.GetObject("txt_BMI2.Location"), System.Drawing.PointF)
        Me.txt_BMI2.MultiLine = False
        Me.txt_BMI2.Name = "txt_BMI2"
        Me.txt_BMI2.OutputFormat = Nothing
        Me.txt_BMI2.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI2.Text = Nothing
        '
        'txt_Date3
        '
        Me.txt_Date3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date3.CanGrow = False
        Me.txt_Date3.DistinctField = Nothing
        Me.txt_Date3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date3.Location = CType(resources.GetObject("txt_Date3.Location"), System.Drawing.PointF)
        Me.txt_Date3.MultiLine = False
        Me.txt_Date3.Name = "txt_Date3"
        Me.txt_Date3.OutputFormat = Nothing
        Me.txt_Date3.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date3.Text = Nothing
        '
        'txt_Age3
        '
        Me.txt_Age3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age3.CanGrow = False
        Me.txt_Age3.DistinctField = Nothing
        Me.txt_Age3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age3.Location = CType(resources.GetObject("txt_Age3.Location"), System.Drawing.PointF)
        Me.txt_Age3.MultiLine = False
        Me.txt_Age3.Name = "txt_Age3"
        Me.txt_Age3.OutputFormat = Nothing
        Me.txt_Age3.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age3.Text = Nothing
        '
        'txt_Wt3
        '
        Me.txt_Wt3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt3.CanGrow = False
        Me.txt_Wt3.DistinctField = Nothing
        Me.txt_Wt3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt3.Location = CType(resources.GetObject("txt_Wt3.Location"), System.Drawing.PointF)
        Me.txt_Wt3.MultiLine = False
        Me.txt_Wt3.Name = "txt_Wt3"
        Me.txt_Wt3.OutputFormat = Nothing
        Me.txt_Wt3.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt3.Text = Nothing
        '
        'txt_Ht3
        '
        Me.txt_Ht3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht3.CanGrow = False
        Me.txt_Ht3.DistinctField = Nothing
        Me.txt_Ht3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht3.Location = CType(resources.GetObject("txt_Ht3.Location"), System.Drawing.PointF)
        Me.txt_Ht3.MultiLine = False
        Me.txt_Ht3.Name = "txt_Ht3"
        Me.txt_Ht3.OutputFormat = Nothing
        Me.txt_Ht3.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht3.Text = Nothing
        '
        'txt_BMI3
        '
        Me.txt_BMI3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI3.CanGrow = False
        Me.txt_BMI3.DistinctField = Nothing
        Me.txt_BMI3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI3.Location = CType(resources.GetObject("txt_BMI3.Location"), System.Drawing.PointF)
        Me.txt_BMI3.MultiLine = False
        Me.txt_BMI3.Name = "txt_BMI3"
        Me.txt_BMI3.OutputFormat = Nothing
        Me.txt_BMI3.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI3.Text = Nothing
        '
        'txt_Date4
        '
        Me.txt_Date4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date4.CanGrow = False
        Me.txt_Date4.DistinctField = Nothing
        Me.txt_Date4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date4.Location = CType(resources.GetObject("txt_Date4.Location"), System.Drawing.PointF)
        Me.txt_Date4.MultiLine = False
        Me.txt_Date4.Name = "txt_Date4"
        Me.txt_Date4.OutputFormat = Nothing
        Me.txt_Date4.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date4.Text = Nothing
        '
        'txt_Age4
        '
        Me.txt_Age4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age4.CanGrow = False
        Me.txt_Age4.DistinctField = Nothing
        Me.txt_Age4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age4.Location = CType(resources.GetObject("txt_Age4.Location"), System.Drawing.PointF)
        Me.txt_Age4.MultiLine = False
        Me.txt_Age4.Name = "txt_Age4"
        Me.txt_Age4.OutputFormat = Nothing
        Me.txt_Age4.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age4.Text = Nothing
        '
        'txt_Wt4
        '
        Me.txt_Wt4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt4.CanGrow = False
        Me.txt_Wt4.DistinctField = Nothing
        Me.txt_Wt4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt4.Location = CType(resources.GetObject("txt_Wt4.Location"), System.Drawing.PointF)
        Me.txt_Wt4.MultiLine = False
        Me.txt_Wt4.Name = "txt_Wt4"
        Me.txt_Wt4.OutputFormat = Nothing
        Me.txt_Wt4.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt4.Text = Nothing
        '
        'txt_Ht4
        '
        Me.txt_Ht4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht4.CanGrow = False
        Me.txt_Ht4.DistinctField = Nothing
        Me.txt_Ht4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht4.Location = CType(resources.GetObject("txt_Ht4.Location"), System.Drawing.PointF)
        Me.txt_Ht4.MultiLine = False
        Me.txt_Ht4.Name = "txt_Ht4"
        Me.txt_Ht4.OutputFormat = Nothing
        Me.txt_Ht4.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht4.Text = Nothing
        '
        'txt_BMI4
        '
        Me.txt_BMI4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI4.CanGrow = False
        Me.txt_BMI4.DistinctField = Nothing
        Me.txt_BMI4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI4.Location = CType(resources.GetObject("txt_BMI4.Location"), System.Drawing.PointF)
        Me.txt_BMI4.MultiLine = False
        Me.txt_BMI4.Name = "txt_BMI4"
        Me.txt_BMI4.OutputFormat = Nothing
        Me.txt_BMI4.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI4.Text = Nothing
        '
        'txt_Date5
        '
        Me.txt_Date5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date5.CanGrow = False
        Me.txt_Date5.DistinctField = Nothing
        Me.txt_Date5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date5.Location = CType(resources.GetObject("txt_Date5.Location"), System.Drawing.PointF)
        Me.txt_Date5.MultiLine = False
        Me.txt_Date5.Name = "txt_Date5"
        Me.txt_Date5.OutputFormat = Nothing
        Me.txt_Date5.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date5.Text = Nothing
        '
        'txt_Age5
        '
        Me.txt_Age5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age5.CanGrow = False
        Me.txt_Age5.DistinctField = Nothing
        Me.txt_Age5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age5.Location = CType(resources.GetObject("txt_Age5.Location"), System.Drawing.PointF)
        Me.txt_Age5.MultiLine = False
        Me.txt_Age5.Name = "txt_Age5"
        Me.txt_Age5.OutputFormat = Nothing
        Me.txt_Age5.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age5.Text = Nothing
        '
        'txt_Wt5
        '
        Me.txt_Wt5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt5.CanGrow = False
        Me.txt_Wt5.DistinctField = Nothing
        Me.txt_Wt5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt5.Location = CType(resources.GetObject("txt_Wt5.Location"), System.Drawing.PointF)
        Me.txt_Wt5.MultiLine = False
        Me.txt_Wt5.Name = "txt_Wt5"
        Me.txt_Wt5.OutputFormat = Nothing
        Me.txt_Wt5.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt5.Text = Nothing
        '
        'txt_Ht5
        '
        Me.txt_Ht5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht5.CanGrow = False
        Me.txt_Ht5.DistinctField = Nothing
        Me.txt_Ht5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht5.Location = CType(resources.GetObject("txt_Ht5.Location"), System.Drawing.PointF)
        Me.txt_Ht5.MultiLine = False
        Me.txt_Ht5.Name = "txt_Ht5"
        Me.txt_Ht5.OutputFormat = Nothing
        Me.txt_Ht5.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht5.Text = Nothing
        '
        'txt_BMI5
        '
        Me.txt_BMI5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI5.CanGrow = False
        Me.txt_BMI5.DistinctField = Nothing
        Me.txt_BMI5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI5.Location = CType(resources.GetObject("txt_BMI5.Location"), System.Drawing.PointF)
        Me.txt_BMI5.MultiLine = False
        Me.txt_BMI5.Name = "txt_BMI5"
        Me.txt_BMI5.OutputFormat = Nothing
        Me.txt_BMI5.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI5.Text = Nothing
        '
        'txt_Date6
        '
        Me.txt_Date6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date6.CanGrow = False
        Me.txt_Date6.DistinctField = Nothing
        Me.txt_Date6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date6.Location = CType(resources.GetObject("txt_Date6.Location"), System.Drawing.PointF)
        Me.txt_Date6.MultiLine = False
        Me.txt_Date6.Name = "txt_Date6"
        Me.txt_Date6.OutputFormat = Nothing
        Me.txt_Date6.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date6.Text = Nothing
        '
        'txt_Age6
        '
        Me.txt_Age6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age6.CanGrow = False
        Me.txt_Age6.DistinctField = Nothing
        Me.txt_Age6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age6.Location = CType(resources.GetObject("txt_Age6.Location"), System.Drawing.PointF)
        Me.txt_Age6.MultiLine = False
        Me.txt_Age6.Name = "txt_Age6"
        Me.txt_Age6.OutputFormat = Nothing
        Me.txt_Age6.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age6.Text = Nothing
        '
        'txt_Wt6
        '
        Me.txt_Wt6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt6.CanGrow = False
        Me.txt_Wt6.DistinctField = Nothing
        Me.txt_Wt6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt6.Location = CType(resources.GetObject("txt_Wt6.Location"), System.Drawing.PointF)
        Me.txt_Wt6.MultiLine = False
        Me.txt_Wt6.Name = "txt_Wt6"
        Me.txt_Wt6.OutputFormat = Nothing
        Me.txt_Wt6.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt6.Text = Nothing
        '
        'txt_Ht6
        '
        Me.txt_Ht6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht6.CanGrow = False
        Me.txt_Ht6.DistinctField = Nothing
        Me.txt_Ht6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht6.Location = CType(resources.GetObject("txt_Ht6.Location"), System.Drawing.PointF)
        Me.txt_Ht6.MultiLine = False
        Me.txt_Ht6.Name = "txt_Ht6"
        Me.txt_Ht6.OutputFormat = Nothing
        Me.txt_Ht6.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht6.Text = Nothing
        '
        'txt_BMI6
        '
        Me.txt_BMI6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI6.CanGrow = False
        Me.txt_BMI6.DistinctField = Nothing
        Me.txt_BMI6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI6.Location = CType(resources.GetObject("txt_BMI6.Location"), System.Drawing.PointF)
        Me.txt_BMI6.MultiLine = False
        Me.txt_BMI6.Name = "txt_BMI6"
        Me.txt_BMI6.OutputFormat = Nothing
        Me.txt_BMI6.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI6.Text = Nothing
        '
        'txt_Date7
        '
        Me.txt_Date7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date7.CanGrow = False
        Me.txt_Date7.DistinctField = Nothing
        Me.txt_Date7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date7.Location = CType(resources.GetObject("txt_Date7.Location"), System.Drawing.PointF)
        Me.txt_Date7.MultiLine = False
        Me.txt_Date7.Name = "txt_Date7"
        Me.txt_Date7.OutputFormat = Nothing
        Me.txt_Date7.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date7.Text = Nothing
        '
        'txt_Age7
        '
        Me.txt_Age7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age7.CanGrow = False
        Me.txt_Age7.DistinctField = Nothing
        Me.txt_Age7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age7.Location = CType(resources.GetObject("txt_Age7.Location"), System.Drawing.PointF)
        Me.txt_Age7.MultiLine = False
        Me.txt_Age7.Name = "txt_Age7"
        Me.txt_Age7.OutputFormat = Nothing
        Me.txt_Age7.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age7.Text = Nothing
        '
        'txt_Wt7
        '
        Me.txt_Wt7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt7.CanGrow = False
        Me.txt_Wt7.DistinctField = Nothing
        Me.txt_Wt7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt7.Location = CType(resources.GetObject("txt_Wt7.Location"), System.Drawing.PointF)
        Me.txt_Wt7.MultiLine = False
        Me.txt_Wt7.Name = "txt_Wt7"
        Me.txt_Wt7.OutputFormat = Nothing
        Me.txt_Wt7.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt7.Text = Nothing
        '
        'txt_Ht7
        '
        Me.txt_Ht7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht7.CanGrow = False
        Me.txt_Ht7.DistinctField = Nothing
        Me.txt_Ht7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht7.Location = CType(resources.GetObject("txt_Ht7.Location"), System.Drawing.PointF)
        Me.txt_Ht7.MultiLine = False
        Me.txt_Ht7.Name = "txt_Ht7"
        Me.txt_Ht7.OutputFormat = Nothing
        Me.txt_Ht7.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht7.Text = Nothing
        '
        'txt_BMI7
        '
        Me.txt_BMI7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI7.CanGrow = False
        Me.txt_BMI7.DistinctField = Nothing
        Me.txt_BMI7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI7.Location = CType(resources.GetObject("txt_BMI7.Location"), System.Drawing.PointF)
        Me.txt_BMI7.MultiLine = False
        Me.txt_BMI7.Name = "txt_BMI7"
        Me.txt_BMI7.OutputFormat = Nothing
        Me.txt_BMI7.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI7.Text = Nothing
        '
        'txt_Date8
        '
        Me.txt_Date8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Date8.CanGrow = False
        Me.txt_Date8.DistinctField = Nothing
        Me.txt_Date8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Date8.Location = CType(resources.GetObject("txt_Date8.Location"), System.Drawing.PointF)
        Me.txt_Date8.MultiLine = False
        Me.txt_Date8.Name = "txt_Date8"
        Me.txt_Date8.OutputFormat = Nothing
        Me.txt_Date8.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Date8.Text = Nothing
        '
        'txt_Age8
        '
        Me.txt_Age8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Age8.CanGrow = False
        Me.txt_Age8.DistinctField = Nothing
        Me.txt_Age8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Age8.Location = CType(resources.GetObject("txt_Age8.Location"), System.Drawing.PointF)
        Me.txt_Age8.MultiLine = False
        Me.txt_Age8.Name = "txt_Age8"
        Me.txt_Age8.OutputFormat = Nothing
        Me.txt_Age8.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Age8.Text = Nothing
        '
        'txt_Wt8
        '
        Me.txt_Wt8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Wt8.CanGrow = False
        Me.txt_Wt8.DistinctField = Nothing
        Me.txt_Wt8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Wt8.Location = CType(resources.GetObject("txt_Wt8.Location"), System.Drawing.PointF)
        Me.txt_Wt8.MultiLine = False
        Me.txt_Wt8.Name = "txt_Wt8"
        Me.txt_Wt8.OutputFormat = Nothing
        Me.txt_Wt8.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_Wt8.Text = Nothing
        '
        'txt_Ht8
        '
        Me.txt_Ht8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_Ht8.CanGrow = False
        Me.txt_Ht8.DistinctField = Nothing
        Me.txt_Ht8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ht8.Location = CType(resources.GetObject("txt_Ht8.Location"), System.Drawing.PointF)
        Me.txt_Ht8.MultiLine = False
        Me.txt_Ht8.Name = "txt_Ht8"
        Me.txt_Ht8.OutputFormat = Nothing
        Me.txt_Ht8.Size = New System.Drawing.SizeF(0.6875!, 0.1388889!)
        Me.txt_Ht8.Text = Nothing
        '
        'txt_BMI8
        '
        Me.txt_BMI8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        Me.txt_BMI8.CanGrow = False
        Me.txt_BMI8.DistinctField = Nothing
        Me.txt_BMI8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_BMI8.Location = CType(resources.GetObject("txt_BMI8.Location"), System.Drawing.PointF)
        Me.txt_BMI8.MultiLine = False
        Me.txt_BMI8.Name = "txt_BMI8"
        Me.txt_BMI8.OutputFormat = Nothing
        Me.txt_BMI8.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
        Me.txt_BMI8.Text = Nothing
        '
        'PT_0
        '
        Me.PT_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_0.Location = CType(resources.GetObject("PT_0.Location"), System.Drawing.PointF)
        Me.PT_0.Name = "PT_0"
        Me.PT_0.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_0.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_0.Visible = False
        '
        'PT_1
        '
        Me.PT_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_1.Location = CType(resources.GetObject("PT_1.Location"), System.Drawing.PointF)
        Me.PT_1.Name = "PT_1"
        Me.PT_1.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_1.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_1.Visible = False
        '
        'PT_2
        '
        Me.PT_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_2.Location = CType(resources.GetObject("PT_2.Location"), System.Drawing.PointF)
        Me.PT_2.Name = "PT_2"
        Me.PT_2.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_2.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_2.Visible = False
        '
        'PT_3
        '
        Me.PT_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_3.Location = CType(resources.GetObject("PT_3.Location"), System.Drawing.PointF)
        Me.PT_3.Name = "PT_3"
        Me.PT_3.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_3.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_3.Visible = False
        '
        'PT_4
        '
        Me.PT_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_4.Location = CType(resources.GetObject("PT_4.Location"), System.Drawing.PointF)
        Me.PT_4.Name = "PT_4"
        Me.PT_4.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_4.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_4.Visible = False
        '
        'PT_5
        '
        Me.PT_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_5.Location = CType(resources.GetObject("PT_5.Location"), System.Drawing.PointF)
        Me.PT_5.Name = "PT_5"
        Me.PT_5.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_5.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_5.Visible = False
        '
        'PT_6
        '
        Me.PT_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_6.Location = CType(resources.GetObject("PT_6.Location"), System.Drawing.PointF)
        Me.PT_6.Name = "PT_6"
        Me.PT_6.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_6.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_6.Visible = False
        '
        'PT_7
        '
        Me.PT_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_7.Location = CType(resources.GetObject("PT_7.Location"), System.Drawing.PointF)
        Me.PT_7.Name = "PT_7"
        Me.PT_7.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_7.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_7.Visible = False
        '
        'PT_8
        '
        Me.PT_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_8.Location = CType(resources.GetObject("PT_8.Location"), System.Drawing.PointF)
        Me.PT_8.Name = "PT_8"
        Me.PT_8.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_8.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_8.Visible = False
        '
        'PT_9
        '
        Me.PT_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_9.Location = CType(resources.GetObject("PT_9.Location"), System.Drawing.PointF)
        Me.PT_9.Name = "PT_9"
        Me.PT_9.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_9.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_9.Visible = False
        '
        'PT_10
        '
        Me.PT_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_10.Location = CType(resources.GetObject("PT_10.Location"), System.Drawing.PointF)
        Me.PT_10.Name = "PT_10"
        Me.PT_10.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_10.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_10.Visible = False
        '
        'PT_11
        '
        Me.PT_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_11.Location = CType(resources.GetObject("PT_11.Location"), System.Drawing.PointF)
        Me.PT_11.Name = "PT_11"
        Me.PT_11.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_11.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_11.Visible = False
        '
        'PT_12
        '
        Me.PT_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_12.Location = CType(resources.GetObject("PT_12.Location"), System.Drawing.PointF)
        Me.PT_12.Name = "PT_12"
        Me.PT_12.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_12.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_12.Visible = False
        '
        'PT_13
        '
        Me.PT_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_13.Location = CType(resources.GetObject("PT_13.Location"), System.Drawing.PointF)
        Me.PT_13.Name = "PT_13"
        Me.PT_13.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_13.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_13.Visible = False
        '
        'PT_14
        '
        Me.PT_14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PT_14.Location = CType(resources.GetObject("PT_14.Location"), System.Drawing.PointF)
        Me.PT_14.Name = "PT_14"
        Me.PT_14.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.PT_14.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.PT_14.Visible = False
        '
        'pt_H0
        '
        Me.pt_H0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H0.Location = CType(resources.GetObject("pt_H0.Location"), System.Drawing.PointF)
        Me.pt_H0.Name = "pt_H0"
        Me.pt_H0.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H0.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H0.Visible = False
        '
        'pt_H1
        '
        Me.pt_H1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H1.Location = CType(resources.GetObject("pt_H1.Location"), System.Drawing.PointF)
        Me.pt_H1.Name = "pt_H1"
        Me.pt_H1.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H1.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H1.Visible = False
        '
        'pt_H2
        '
        Me.pt_H2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H2.Location = CType(resources.GetObject("pt_H2.Location"), System.Drawing.PointF)
        Me.pt_H2.Name = "pt_H2"
        Me.pt_H2.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H2.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H2.Visible = False
        '
        'pt_H3
        '
        Me.pt_H3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H3.Location = CType(resources.GetObject("pt_H3.Location"), System.Drawing.PointF)
        Me.pt_H3.Name = "pt_H3"
        Me.pt_H3.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H3.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H3.Visible = False
        '
        'pt_H4
        '
        Me.pt_H4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H4.Location = CType(resources.GetObject("pt_H4.Location"), System.Drawing.PointF)
        Me.pt_H4.Name = "pt_H4"
        Me.pt_H4.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H4.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H4.Visible = False
        '
        'pt_H5
        '
        Me.pt_H5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H5.Location = CType(resources.GetObject("pt_H5.Location"), System.Drawing.PointF)
        Me.pt_H5.Name = "pt_H5"
        Me.pt_H5.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H5.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H5.Visible = False
        '
        'pt_H6
        '
        Me.pt_H6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H6.Location = CType(resources.GetObject("pt_H6.Location"), System.Drawing.PointF)
        Me.pt_H6.Name = "pt_H6"
        Me.pt_H6.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H6.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H6.Visible = False
        '
        'pt_H7
        '
        Me.pt_H7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H7.Location = CType(resources.GetObject("pt_H7.Location"), System.Drawing.PointF)
        Me.pt_H7.Name = "pt_H7"
        Me.pt_H7.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H7.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H7.Visible = False
        '
        'pt_H8
        '
        Me.pt_H8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H8.Location = CType(resources.GetObject("pt_H8.Location"), System.Drawing.PointF)
        Me.pt_H8.Name = "pt_H8"
        Me.pt_H8.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H8.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H8.Visible = False
        '
        'pt_H9
        '
        Me.pt_H9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H9.Location = CType(resources.GetObject("pt_H9.Location"), System.Drawing.PointF)
        Me.pt_H9.Name = "pt_H9"
        Me.pt_H9.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H9.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H9.Visible = False
        '
        'pt_H10
        '
        Me.pt_H10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H10.Location = CType(resources.GetObject("pt_H10.Location"), System.Drawing.PointF)
        Me.pt_H10.Name = "pt_H10"
        Me.pt_H10.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H10.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H10.Visible = False
        '
        'pt_H11
        '
        Me.pt_H11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H11.Location = CType(resources.GetObject("pt_H11.Location"), System.Drawing.PointF)
        Me.pt_H11.Name = "pt_H11"
        Me.pt_H11.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H11.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H11.Visible = False
        '
        'pt_H12
        '
        Me.pt_H12.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H12.Location = CType(resources.GetObject("pt_H12.Location"), System.Drawing.PointF)
        Me.pt_H12.Name = "pt_H12"
        Me.pt_H12.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H12.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H12.Visible = False
        '
        'pt_H13
        '
        Me.pt_H13.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H13.Location = CType(resources.GetObject("pt_H13.Location"), System.Drawing.PointF)
        Me.pt_H13.Name = "pt_H13"
        Me.pt_H13.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H13.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H13.Visible = False
        '
        'pt_H14
        '
        Me.pt_H14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_H14.Location = CType(resources.GetObject("pt_H14.Location"), System.Drawing.PointF)
        Me.pt_H14.Name = "pt_H14"
        Me.pt_H14.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_H14.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
        Me.pt_H14.Visible = False
        '
        'pt_W0
        '
        Me.pt_W0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W0.Location = CType(resources.GetObject("pt_W0.Location"), System.Drawing.PointF)
        Me.pt_W0.Name = "pt_W0"
        Me.pt_W0.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W0.Visible = False
        '
        'pt_W1
        '
        Me.pt_W1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W1.Location = CType(resources.GetObject("pt_W1.Location"), System.Drawing.PointF)
        Me.pt_W1.Name = "pt_W1"
        Me.pt_W1.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W1.Visible = False
        '
        'pt_W2
        '
        Me.pt_W2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W2.Location = CType(resources.GetObject("pt_W2.Location"), System.Drawing.PointF)
        Me.pt_W2.Name = "pt_W2"
        Me.pt_W2.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W2.Visible = False
        '
        'pt_W3
        '
        Me.pt_W3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W3.Location = CType(resources.GetObject("pt_W3.Location"), System.Drawing.PointF)
        Me.pt_W3.Name = "pt_W3"
        Me.pt_W3.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W3.Visible = False
        '
        'pt_W4
        '
        Me.pt_W4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W4.Location = CType(resources.GetObject("pt_W4.Location"), System.Drawing.PointF)
        Me.pt_W4.Name = "pt_W4"
        Me.pt_W4.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W4.Visible = False
        '
        'pt_W5
        '
        Me.pt_W5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W5.Location = CType(resources.GetObject("pt_W5.Location"), System.Drawing.PointF)
        Me.pt_W5.Name = "pt_W5"
        Me.pt_W5.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W5.Visible = False
        '
        'pt_W6
        '
        Me.pt_W6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W6.Location = CType(resources.GetObject("pt_W6.Location"), System.Drawing.PointF)
        Me.pt_W6.Name = "pt_W6"
        Me.pt_W6.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W6.Visible = False
        '
        'pt_W7
        '
        Me.pt_W7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W7.Location = CType(resources.GetObject("pt_W7.Location"), System.Drawing.PointF)
        Me.pt_W7.Name = "pt_W7"
        Me.pt_W7.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W7.Visible = False
        '
        'pt_W8
        '
        Me.pt_W8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W8.Location = CType(resources.GetObject("pt_W8.Location"), System.Drawing.PointF)
        Me.pt_W8.Name = "pt_W8"
        Me.pt_W8.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W8.Visible = False
        '
        'pt_W9
        '
        Me.pt_W9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W9.Location = CType(resources.GetObject("pt_W9.Location"), System.Drawing.PointF)
        Me.pt_W9.Name = "pt_W9"
        Me.pt_W9.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W9.Visible = False
        '
        'pt_W10
        '
        Me.pt_W10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W10.Location = CType(resources.GetObject("pt_W10.Location"), System.Drawing.PointF)
        Me.pt_W10.Name = "pt_W10"
        Me.pt_W10.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W10.Visible = False
        '
        'pt_W11
        '
        Me.pt_W11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W11.Location = CType(resources.GetObject("pt_W11.Location"), System.Drawing.PointF)
        Me.pt_W11.Name = "pt_W11"
        Me.pt_W11.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W11.Visible = False
        '
        'pt_W12
        '
        Me.pt_W12.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W12.Location = CType(resources.GetObject("pt_W12.Location"), System.Drawing.PointF)
        Me.pt_W12.Name = "pt_W12"
        Me.pt_W12.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W12.Visible = False
        '
        'pt_W13
        '
        Me.pt_W13.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W13.Location = CType(resources.GetObject("pt_W13.Location"), System.Drawing.PointF)
        Me.pt_W13.Name = "pt_W13"
        Me.pt_W13.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W13.Visible = False
        '
        'pt_W14
        '
        Me.pt_W14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pt_W14.Location = CType(resources.GetObject("pt_W14.Location"), System.Drawing.PointF)
        Me.pt_W14.Name = "pt_W14"
        Me.pt_W14.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
        Me.pt_W14.Visible = False
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptChartHtWt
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
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Age8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Wt8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Ht8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BMI8, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
