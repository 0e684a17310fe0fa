Partial Public Class RptChartBMI
    Inherits NABaseRpt

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(RptChartBMI))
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
Me.txt_Date9 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Age9 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Wt9 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Ht9 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_BMI9 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Date10 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Age10 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Wt10 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Ht10 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_BMI10 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Date11 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Age11 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Wt11 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Ht11 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_BMI11 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Date12 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Age12 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Wt12 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Ht12 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_BMI12 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Date13 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Age13 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Wt13 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Ht13 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_BMI13 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments0 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments8 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments9 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments10 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments11 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments12 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
Me.txt_Comments13 = New GrapeCity.ActiveReports.SectionReportModel.TextBox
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
Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter
CType(Me.Img_Chart, System.ComponentModel.ISupportInitialize).BeginInit()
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
CType(Me.txt_Date9, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Age9, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Wt9, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Ht9, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_BMI9, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Date10, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Age10, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Wt10, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Ht10, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_BMI10, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Date11, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Age11, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Wt11, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Ht11, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_BMI11, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Date12, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Age12, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Wt12, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Ht12, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_BMI12, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Date13, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Age13, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Wt13, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Ht13, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_BMI13, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments0, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments1, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments2, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments3, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments4, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments5, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments6, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments7, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments8, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments9, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments10, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments11, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments12, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txt_Comments13, System.ComponentModel.ISupportInitialize).BeginInit()
'
'PageHeader
'
Me.PageHeader.Height = 0!
Me.PageHeader.Name = "PageHeader"
'
'Detail
'
Me.Detail.ColumnSpacing = 0!
Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Img_Chart, Me.txt_Name, Me.txt_Date0, Me.txt_Age0, Me.txt_Wt0, Me.txt_Ht0, Me.txt_BMI0, Me.txt_Date1, Me.txt_Age1, Me.txt_Wt1, Me.txt_Ht1, Me.txt_BMI1, Me.txt_Date2, Me.txt_Age2, Me.txt_Wt2, Me.txt_Ht2, Me.txt_BMI2, Me.txt_Date3, Me.txt_Age3, Me.txt_Wt3, Me.txt_Ht3, Me.txt_BMI3, Me.txt_Date4, Me.txt_Age4, Me.txt_Wt4, Me.txt_Ht4, Me.txt_BMI4, Me.txt_Date5, Me.txt_Age5, Me.txt_Wt5, Me.txt_Ht5, Me.txt_BMI5, Me.txt_Date6, Me.txt_Age6, Me.txt_Wt6, Me.txt_Ht6, Me.txt_BMI6, Me.txt_Date7, Me.txt_Age7, Me.txt_Wt7, Me.txt_Ht7, Me.txt_BMI7, Me.txt_Date8, Me.txt_Age8, Me.txt_Wt8, Me.txt_Ht8, Me.txt_BMI8, Me.txt_Date9, Me.txt_Age9, Me.txt_Wt9, Me.txt_Ht9, Me.txt_BMI9, Me.txt_Date10, Me.txt_Age10, Me.txt_Wt10, Me.txt_Ht10, Me.txt_BMI10, Me.txt_Date11, Me.txt_Age11, Me.txt_Wt11, Me.txt_Ht11, Me.txt_BMI11, Me.txt_Date12, Me.txt_Age12, Me.txt_Wt12, Me.txt_Ht12, Me.txt_BMI12, Me.txt_Date13, Me.txt_Age13, Me.txt_Wt13, Me.txt_Ht13, Me.txt_BMI13, Me.txt_Comments0, Me.txt_Comments1, Me.txt_Comments2, Me.txt_Comments3, Me.txt_Comments4, Me.txt_Comments5, Me.txt_Comments6, Me.txt_Comments7, Me.txt_Comments8, Me.txt_Comments9, Me.txt_Comments10, Me.txt_Comments11, Me.txt_Comments12, Me.txt_Comments13, Me.PT_0, Me.PT_1, Me.PT_2, Me.PT_3, Me.PT_4, Me.PT_5, Me.PT_6, Me.PT_7, Me.PT_8, Me.PT_9, Me.PT_10, Me.PT_11, Me.PT_12, Me.PT_13, Me.PT_14})
Me.Detail.Height = 9.84375!
Me.Detail.Name = "Detail"
'
'Img_Chart
'
Me.Img_Chart.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.Img_Chart.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.Img_Chart.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.Img_Chart.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.Img_Chart.HyperLink = Nothing
Me.Img_Chart.Image = Nothing
Me.Img_Chart.ImageBytes = Nothing
Me.Img_Chart.LineColor = System.Drawing.Color.Black
Me.Img_Chart.LineWeight = 1.0!
Me.Img_Chart.Location = CType(resources.GetObject("Img_Chart.Location"), System.Drawing.PointF)
Me.Img_Chart.Name = "Img_Chart"
Me.Img_Chart.PictureAlignment = GrapeCity.ActiveReports.SectionReportModel.PictureAlignment.TopLeft
Me.Img_Chart.Size = New System.Drawing.SizeF(7.5625!, 9.8125!)
'
'txt_Name
'
Me.txt_Name.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Name.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Name.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Name.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Name.CanGrow = False
Me.txt_Name.DistinctField = Nothing
Me.txt_Name.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Name.Location = CType(resources.GetObject("txt_Name.Location"), System.Drawing.PointF)
Me.txt_Name.MultiLine = False
Me.txt_Name.Name = "txt_Name"
Me.txt_Name.OutputFormat = Nothing
Me.txt_Name.Size = New System.Drawing.SizeF(4.5!, 0.1875!)
Me.txt_Name.Text = "Name:     DOB:"
'
'txt_Date0
'
Me.txt_Date0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date0.CanGrow = False
Me.txt_Date0.DistinctField = Nothing
Me.txt_Date0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date0.Location = CType(resources.GetObject("txt_Date0.Location"), System.Drawing.PointF)
Me.txt_Date0.MultiLine = False
Me.txt_Date0.Name = "txt_Date0"
Me.txt_Date0.OutputFormat = Nothing
Me.txt_Date0.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date0.Text = Nothing
'
'txt_Age0
'
Me.txt_Age0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age0.CanGrow = False
Me.txt_Age0.DistinctField = Nothing
Me.txt_Age0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age0.Location = CType(resources.GetObject("txt_Age0.Location"), System.Drawing.PointF)
Me.txt_Age0.MultiLine = False
Me.txt_Age0.Name = "txt_Age0"
Me.txt_Age0.OutputFormat = Nothing
Me.txt_Age0.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age0.Text = Nothing
'
'txt_Wt0
'
Me.txt_Wt0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt0.CanGrow = False
Me.txt_Wt0.DistinctField = Nothing
Me.txt_Wt0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt0.Location = CType(resources.GetObject("txt_Wt0.Location"), System.Drawing.PointF)
Me.txt_Wt0.MultiLine = False
Me.txt_Wt0.Name = "txt_Wt0"
Me.txt_Wt0.OutputFormat = Nothing
Me.txt_Wt0.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt0.Text = Nothing
'
'txt_Ht0
'
Me.txt_Ht0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht0.CanGrow = False
Me.txt_Ht0.DistinctField = Nothing
Me.txt_Ht0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht0.Location = CType(resources.GetObject("txt_Ht0.Location"), System.Drawing.PointF)
Me.txt_Ht0.MultiLine = False
Me.txt_Ht0.Name = "txt_Ht0"
Me.txt_Ht0.OutputFormat = Nothing
Me.txt_Ht0.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht0.Text = Nothing
'
'txt_BMI0
'
Me.txt_BMI0.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI0.CanGrow = False
Me.txt_BMI0.DistinctField = Nothing
Me.txt_BMI0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI0.Location = CType(resources.GetObject("txt_BMI0.Location"), System.Drawing.PointF)
Me.txt_BMI0.MultiLine = False
Me.txt_BMI0.Name = "txt_BMI0"
Me.txt_BMI0.OutputFormat = Nothing
Me.txt_BMI0.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI0.Text = Nothing
'
'txt_Date1
'
Me.txt_Date1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date1.CanGrow = False
Me.txt_Date1.DistinctField = Nothing
Me.txt_Date1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date1.Location = CType(resources.GetObject("txt_Date1.Location"), System.Drawing.PointF)
Me.txt_Date1.MultiLine = False
Me.txt_Date1.Name = "txt_Date1"
Me.txt_Date1.OutputFormat = Nothing
Me.txt_Date1.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date1.Text = Nothing
'
'txt_Age1
'
Me.txt_Age1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age1.CanGrow = False
Me.txt_Age1.DistinctField = Nothing
Me.txt_Age1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age1.Location = CType(resources.GetObject("txt_Age1.Location"), System.Drawing.PointF)
Me.txt_Age1.MultiLine = False
Me.txt_Age1.Name = "txt_Age1"
Me.txt_Age1.OutputFormat = Nothing
Me.txt_Age1.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age1.Text = Nothing
'
'txt_Wt1
'
Me.txt_Wt1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt1.CanGrow = False
Me.txt_Wt1.DistinctField = Nothing
Me.txt_Wt1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt1.Location = CType(resources.GetObject("txt_Wt1.Location"), System.Drawing.PointF)
Me.txt_Wt1.MultiLine = False
Me.txt_Wt1.Name = "txt_Wt1"
Me.txt_Wt1.OutputFormat = Nothing
Me.txt_Wt1.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt1.Text = Nothing
'
'txt_Ht1
'
Me.txt_Ht1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht1.CanGrow = False
Me.txt_Ht1.DistinctField = Nothing
Me.txt_Ht1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht1.Location = CType(resources.GetObject("txt_Ht1.Location"), System.Drawing.PointF)
Me.txt_Ht1.MultiLine = False
Me.txt_Ht1.Name = "txt_Ht1"
Me.txt_Ht1.OutputFormat = Nothing
Me.txt_Ht1.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht1.Text = Nothing
'
'txt_BMI1
'
Me.txt_BMI1.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI1.CanGrow = False
Me.txt_BMI1.DistinctField = Nothing
Me.txt_BMI1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI1.Location = CType(resources.GetObject("txt_BMI1.Location"), System.Drawing.PointF)
Me.txt_BMI1.MultiLine = False
Me.txt_BMI1.Name = "txt_BMI1"
Me.txt_BMI1.OutputFormat = Nothing
Me.txt_BMI1.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI1.Text = Nothing
'
'txt_Date2
'
Me.txt_Date2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date2.CanGrow = False
Me.txt_Date2.DistinctField = Nothing
Me.txt_Date2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date2.Location = CType(resources.GetObject("txt_Date2.Location"), System.Drawing.PointF)
Me.txt_Date2.MultiLine = False
Me.txt_Date2.Name = "txt_Date2"
Me.txt_Date2.OutputFormat = Nothing
Me.txt_Date2.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date2.Text = Nothing
'
'txt_Age2
'
Me.txt_Age2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age2.CanGrow = False
Me.txt_Age2.DistinctField = Nothing
Me.txt_Age2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age2.Location = CType(resources.GetObject("txt_Age2.Location"), System.Drawing.PointF)
Me.txt_Age2.MultiLine = False
Me.txt_Age2.Name = "txt_Age2"
Me.txt_Age2.OutputFormat = Nothing
Me.txt_Age2.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age2.Text = Nothing
'
'txt_Wt2
'
Me.txt_Wt2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt2.CanGrow = False
Me.txt_Wt2.DistinctField = Nothing
Me.txt_Wt2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt2.Location = CType(resources.GetObject("txt_Wt2.Location"), System.Drawing.PointF)
Me.txt_Wt2.MultiLine = False
Me.txt_Wt2.Name = "txt_Wt2"
Me.txt_Wt2.OutputFormat = Nothing
Me.txt_Wt2.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt2.Text = Nothing
'
'txt_Ht2
'
Me.txt_Ht2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht2.CanGrow = False
Me.txt_Ht2.DistinctField = Nothing
Me.txt_Ht2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht2.Location = CType(resources.GetObject("txt_Ht2.Location"), System.Drawing.PointF)
Me.txt_Ht2.MultiLine = False
Me.txt_Ht2.Name = "txt_Ht2"
Me.txt_Ht2.OutputFormat = Nothing
Me.txt_Ht2.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht2.Text = Nothing
'
'txt_BMI2
'
Me.txt_BMI2.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI2.CanGrow = False
Me.txt_BMI2.DistinctField = Nothing
Me.txt_BMI2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI2.Location = CType(resources.GetObject("txt_BMI2.Location"), System.Drawing.PointF)
Me.txt_BMI2.MultiLine = False
Me.txt_BMI2.Name = "txt_BMI2"
Me.txt_BMI2.OutputFormat = Nothing
Me.txt_BMI2.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI2.Text = Nothing
'
'txt_Date3
'
Me.txt_Date3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date3.CanGrow = False
Me.txt_Date3.DistinctField = Nothing
Me.txt_Date3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date3.Location = CType(resources.GetObject("txt_Date3.Location"), System.Drawing.PointF)
Me.txt_Date3.MultiLine = False
Me.txt_Date3.Name = "txt_Date3"
Me.txt_Date3.OutputFormat = Nothing
Me.txt_Date3.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date3.Text = Nothing
'
'txt_Age3
'
Me.txt_Age3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age3.CanGrow = False
Me.txt_Age3.DistinctField = Nothing
Me.txt_Age3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age3.Location = CType(resources.GetObject("txt_Age3.Location"), System.Drawing.PointF)
Me.txt_Age3.MultiLine = False
Me.txt_Age3.Name = "txt_Age3"
Me.txt_Age3.OutputFormat = Nothing
Me.txt_Age3.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age3.Text = Nothing
'
'txt_Wt3
'
Me.txt_Wt3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt3.CanGrow = False
Me.txt_Wt3.DistinctField = Nothing
Me.txt_Wt3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt3.Location = CType(resources.GetObject("txt_Wt3.Location"), System.Drawing.PointF)
Me.txt_Wt3.MultiLine = False
Me.txt_Wt3.Name = "txt_Wt3"
Me.txt_Wt3.OutputFormat = Nothing
Me.txt_Wt3.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt3.Text = Nothing
'
'txt_Ht3
'
Me.txt_Ht3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht3.CanGrow = False
Me.txt_Ht3.DistinctField = Nothing
Me.txt_Ht3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht3.Location = CType(resources.GetObject("txt_Ht3.Location"), System.Drawing.PointF)
Me.txt_Ht3.MultiLine = False
Me.txt_Ht3.Name = "txt_Ht3"
Me.txt_Ht3.OutputFormat = Nothing
Me.txt_Ht3.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht3.Text = Nothing
'
'txt_BMI3
'
Me.txt_BMI3.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI3.CanGrow = False
Me.txt_BMI3.DistinctField = Nothing
Me.txt_BMI3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI3.Location = CType(resources.GetObject("txt_BMI3.Location"), System.Drawing.PointF)
Me.txt_BMI3.MultiLine = False
Me.txt_BMI3.Name = "txt_BMI3"
Me.txt_BMI3.OutputFormat = Nothing
Me.txt_BMI3.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI3.Text = Nothing
'
'txt_Date4
'
Me.txt_Date4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date4.CanGrow = False
Me.txt_Date4.DistinctField = Nothing
Me.txt_Date4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date4.Location = CType(resources.GetObject("txt_Date4.Location"), System.Drawing.PointF)
Me.txt_Date4.MultiLine = False
Me.txt_Date4.Name = "txt_Date4"
Me.txt_Date4.OutputFormat = Nothing
Me.txt_Date4.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date4.Text = Nothing
'
'txt_Age4
'
Me.txt_Age4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age4.CanGrow = False
Me.txt_Age4.DistinctField = Nothing
Me.txt_Age4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age4.Location = CType(resources.GetObject("txt_Age4.Location"), System.Drawing.PointF)
Me.txt_Age4.MultiLine = False
Me.txt_Age4.Name = "txt_Age4"
Me.txt_Age4.OutputFormat = Nothing
Me.txt_Age4.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age4.Text = Nothing
'
'txt_Wt4
'
Me.txt_Wt4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt4.CanGrow = False
Me.txt_Wt4.DistinctField = Nothing
Me.txt_Wt4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt4.Location = CType(resources.GetObject("txt_Wt4.Location"), System.Drawing.PointF)
Me.txt_Wt4.MultiLine = False
Me.txt_Wt4.Name = "txt_Wt4"
Me.txt_Wt4.OutputFormat = Nothing
Me.txt_Wt4.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt4.Text = Nothing
'
'txt_Ht4
'
Me.txt_Ht4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht4.CanGrow = False
Me.txt_Ht4.DistinctField = Nothing
Me.txt_Ht4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht4.Location = CType(resources.GetObject("txt_Ht4.Location"), System.Drawing.PointF)
Me.txt_Ht4.MultiLine = False
Me.txt_Ht4.Name = "txt_Ht4"
Me.txt_Ht4.OutputFormat = Nothing
Me.txt_Ht4.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht4.Text = Nothing
'
'txt_BMI4
'
Me.txt_BMI4.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI4.CanGrow = False
Me.txt_BMI4.DistinctField = Nothing
Me.txt_BMI4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI4.Location = CType(resources.GetObject("txt_BMI4.Location"), System.Drawing.PointF)
Me.txt_BMI4.MultiLine = False
Me.txt_BMI4.Name = "txt_BMI4"
Me.txt_BMI4.OutputFormat = Nothing
Me.txt_BMI4.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI4.Text = Nothing
'
'txt_Date5
'
Me.txt_Date5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date5.CanGrow = False
Me.txt_Date5.DistinctField = Nothing
Me.txt_Date5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date5.Location = CType(resources.GetObject("txt_Date5.Location"), System.Drawing.PointF)
Me.txt_Date5.MultiLine = False
Me.txt_Date5.Name = "txt_Date5"
Me.txt_Date5.OutputFormat = Nothing
Me.txt_Date5.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date5.Text = Nothing
'
'txt_Age5
'
Me.txt_Age5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age5.CanGrow = False
Me.txt_Age5.DistinctField = Nothing
Me.txt_Age5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age5.Location = CType(resources.GetObject("txt_Age5.Location"), System.Drawing.PointF)
Me.txt_Age5.MultiLine = False
Me.txt_Age5.Name = "txt_Age5"
Me.txt_Age5.OutputFormat = Nothing
Me.txt_Age5.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age5.Text = Nothing
'
'txt_Wt5
'
Me.txt_Wt5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt5.CanGrow = False
Me.txt_Wt5.DistinctField = Nothing
Me.txt_Wt5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt5.Location = CType(resources.GetObject("txt_Wt5.Location"), System.Drawing.PointF)
Me.txt_Wt5.MultiLine = False
Me.txt_Wt5.Name = "txt_Wt5"
Me.txt_Wt5.OutputFormat = Nothing
Me.txt_Wt5.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt5.Text = Nothing
'
'txt_Ht5
'
Me.txt_Ht5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht5.CanGrow = False
Me.txt_Ht5.DistinctField = Nothing
Me.txt_Ht5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht5.Location = CType(resources.GetObject("txt_Ht5.Location"), System.Drawing.PointF)
Me.txt_Ht5.MultiLine = False
Me.txt_Ht5.Name = "txt_Ht5"
Me.txt_Ht5.OutputFormat = Nothing
Me.txt_Ht5.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht5.Text = Nothing
'
'txt_BMI5
'
Me.txt_BMI5.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI5.CanGrow = False
Me.txt_BMI5.DistinctField = Nothing
Me.txt_BMI5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI5.Location = CType(resources.GetObject("txt_BMI5.Location"), System.Drawing.PointF)
Me.txt_BMI5.MultiLine = False
Me.txt_BMI5.Name = "txt_BMI5"
Me.txt_BMI5.OutputFormat = Nothing
Me.txt_BMI5.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI5.Text = Nothing
'
'txt_Date6
'
Me.txt_Date6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date6.CanGrow = False
Me.txt_Date6.DistinctField = Nothing
Me.txt_Date6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date6.Location = CType(resources.GetObject("txt_Date6.Location"), System.Drawing.PointF)
Me.txt_Date6.MultiLine = False
Me.txt_Date6.Name = "txt_Date6"
Me.txt_Date6.OutputFormat = Nothing
Me.txt_Date6.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date6.Text = Nothing
'
'txt_Age6
'
Me.txt_Age6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age6.CanGrow = False
Me.txt_Age6.DistinctField = Nothing
Me.txt_Age6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age6.Location = CType(resources.GetObject("txt_Age6.Location"), System.Drawing.PointF)
Me.txt_Age6.MultiLine = False
Me.txt_Age6.Name = "txt_Age6"
Me.txt_Age6.OutputFormat = Nothing
Me.txt_Age6.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age6.Text = Nothing
'
'txt_Wt6
'
Me.txt_Wt6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt6.CanGrow = False
Me.txt_Wt6.DistinctField = Nothing
Me.txt_Wt6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt6.Location = CType(resources.GetObject("txt_Wt6.Location"), System.Drawing.PointF)
Me.txt_Wt6.MultiLine = False
Me.txt_Wt6.Name = "txt_Wt6"
Me.txt_Wt6.OutputFormat = Nothing
Me.txt_Wt6.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt6.Text = Nothing
'
'txt_Ht6
'
Me.txt_Ht6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht6.CanGrow = False
Me.txt_Ht6.DistinctField = Nothing
Me.txt_Ht6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht6.Location = CType(resources.GetObject("txt_Ht6.Location"), System.Drawing.PointF)
Me.txt_Ht6.MultiLine = False
Me.txt_Ht6.Name = "txt_Ht6"
Me.txt_Ht6.OutputFormat = Nothing
Me.txt_Ht6.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht6.Text = Nothing
'
'txt_BMI6
'
Me.txt_BMI6.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI6.CanGrow = False
Me.txt_BMI6.DistinctField = Nothing
Me.txt_BMI6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI6.Location = CType(resources.GetObject("txt_BMI6.Location"), System.Drawing.PointF)
Me.txt_BMI6.MultiLine = False
Me.txt_BMI6.Name = "txt_BMI6"
Me.txt_BMI6.OutputFormat = Nothing
Me.txt_BMI6.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI6.Text = Nothing
'
'txt_Date7
'
Me.txt_Date7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date7.CanGrow = False
Me.txt_Date7.DistinctField = Nothing
Me.txt_Date7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date7.Location = CType(resources.GetObject("txt_Date7.Location"), System.Drawing.PointF)
Me.txt_Date7.MultiLine = False
Me.txt_Date7.Name = "txt_Date7"
Me.txt_Date7.OutputFormat = Nothing
Me.txt_Date7.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date7.Text = Nothing
'
'txt_Age7
'
Me.txt_Age7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age7.CanGrow = False
Me.txt_Age7.DistinctField = Nothing
Me.txt_Age7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age7.Location = CType(resources.GetObject("txt_Age7.Location"), System.Drawing.PointF)
Me.txt_Age7.MultiLine = False
Me.txt_Age7.Name = "txt_Age7"
Me.txt_Age7.OutputFormat = Nothing
Me.txt_Age7.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age7.Text = Nothing
'
'txt_Wt7
'
Me.txt_Wt7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt7.CanGrow = False
Me.txt_Wt7.DistinctField = Nothing
Me.txt_Wt7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt7.Location = CType(resources.GetObject("txt_Wt7.Location"), System.Drawing.PointF)
Me.txt_Wt7.MultiLine = False
Me.txt_Wt7.Name = "txt_Wt7"
Me.txt_Wt7.OutputFormat = Nothing
Me.txt_Wt7.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt7.Text = Nothing
'
'txt_Ht7
'
Me.txt_Ht7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht7.CanGrow = False
Me.txt_Ht7.DistinctField = Nothing
Me.txt_Ht7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht7.Location = CType(resources.GetObject("txt_Ht7.Location"), System.Drawing.PointF)
Me.txt_Ht7.MultiLine = False
Me.txt_Ht7.Name = "txt_Ht7"
Me.txt_Ht7.OutputFormat = Nothing
Me.txt_Ht7.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht7.Text = Nothing
'
'txt_BMI7
'
Me.txt_BMI7.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI7.CanGrow = False
Me.txt_BMI7.DistinctField = Nothing
Me.txt_BMI7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI7.Location = CType(resources.GetObject("txt_BMI7.Location"), System.Drawing.PointF)
Me.txt_BMI7.MultiLine = False
Me.txt_BMI7.Name = "txt_BMI7"
Me.txt_BMI7.OutputFormat = Nothing
Me.txt_BMI7.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI7.Text = Nothing
'
'txt_Date8
'
Me.txt_Date8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date8.CanGrow = False
Me.txt_Date8.DistinctField = Nothing
Me.txt_Date8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date8.Location = CType(resources.GetObject("txt_Date8.Location"), System.Drawing.PointF)
Me.txt_Date8.MultiLine = False
Me.txt_Date8.Name = "txt_Date8"
Me.txt_Date8.OutputFormat = Nothing
Me.txt_Date8.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date8.Text = Nothing
'
'txt_Age8
'
Me.txt_Age8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age8.CanGrow = False
Me.txt_Age8.DistinctField = Nothing
Me.txt_Age8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age8.Location = CType(resources.GetObject("txt_Age8.Location"), System.Drawing.PointF)
Me.txt_Age8.MultiLine = False
Me.txt_Age8.Name = "txt_Age8"
Me.txt_Age8.OutputFormat = Nothing
Me.txt_Age8.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age8.Text = Nothing
'
'txt_Wt8
'
Me.txt_Wt8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt8.CanGrow = False
Me.txt_Wt8.DistinctField = Nothing
Me.txt_Wt8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt8.Location = CType(resources.GetObject("txt_Wt8.Location"), System.Drawing.PointF)
Me.txt_Wt8.MultiLine = False
Me.txt_Wt8.Name = "txt_Wt8"
Me.txt_Wt8.OutputFormat = Nothing
Me.txt_Wt8.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt8.Text = Nothing
'
'txt_Ht8
'
Me.txt_Ht8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht8.CanGrow = False
Me.txt_Ht8.DistinctField = Nothing
Me.txt_Ht8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht8.Location = CType(resources.GetObject("txt_Ht8.Location"), System.Drawing.PointF)
Me.txt_Ht8.MultiLine = False
Me.txt_Ht8.Name = "txt_Ht8"
Me.txt_Ht8.OutputFormat = Nothing
Me.txt_Ht8.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht8.Text = Nothing
'
'txt_BMI8
'
Me.txt_BMI8.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI8.CanGrow = False
Me.txt_BMI8.DistinctField = Nothing
Me.txt_BMI8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI8.Location = CType(resources.GetObject("txt_BMI8.Location"), System.Drawing.PointF)
Me.txt_BMI8.MultiLine = False
Me.txt_BMI8.Name = "txt_BMI8"
Me.txt_BMI8.OutputFormat = Nothing
Me.txt_BMI8.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI8.Text = Nothing
'
'txt_Date9
'
Me.txt_Date9.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date9.CanGrow = False
Me.txt_Date9.DistinctField = Nothing
Me.txt_Date9.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date9.Location = CType(resources.GetObject("txt_Date9.Location"), System.Drawing.PointF)
Me.txt_Date9.MultiLine = False
Me.txt_Date9.Name = "txt_Date9"
Me.txt_Date9.OutputFormat = Nothing
Me.txt_Date9.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date9.Text = Nothing
'
'txt_Age9
'
Me.txt_Age9.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age9.CanGrow = False
Me.txt_Age9.DistinctField = Nothing
Me.txt_Age9.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age9.Location = CType(resources.GetObject("txt_Age9.Location"), System.Drawing.PointF)
Me.txt_Age9.MultiLine = False
Me.txt_Age9.Name = "txt_Age9"
Me.txt_Age9.OutputFormat = Nothing
Me.txt_Age9.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age9.Text = Nothing
'
'txt_Wt9
'
Me.txt_Wt9.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt9.CanGrow = False
Me.txt_Wt9.DistinctField = Nothing
Me.txt_Wt9.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt9.Location = CType(resources.GetObject("txt_Wt9.Location"), System.Drawing.PointF)
Me.txt_Wt9.MultiLine = False
Me.txt_Wt9.Name = "txt_Wt9"
Me.txt_Wt9.OutputFormat = Nothing
Me.txt_Wt9.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt9.Text = Nothing
'
'txt_Ht9
'
Me.txt_Ht9.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht9.CanGrow = False
Me.txt_Ht9.DistinctField = Nothing
Me.txt_Ht9.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht9.Location = CType(resources.GetObject("txt_Ht9.Location"), System.Drawing.PointF)
Me.txt_Ht9.MultiLine = False
Me.txt_Ht9.Name = "txt_Ht9"
Me.txt_Ht9.OutputFormat = Nothing
Me.txt_Ht9.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht9.Text = Nothing
'
'txt_BMI9
'
Me.txt_BMI9.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI9.CanGrow = False
Me.txt_BMI9.DistinctField = Nothing
Me.txt_BMI9.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI9.Location = CType(resources.GetObject("txt_BMI9.Location"), System.Drawing.PointF)
Me.txt_BMI9.MultiLine = False
Me.txt_BMI9.Name = "txt_BMI9"
Me.txt_BMI9.OutputFormat = Nothing
Me.txt_BMI9.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI9.Text = Nothing
'
'txt_Date10
'
Me.txt_Date10.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date10.CanGrow = False
Me.txt_Date10.DistinctField = Nothing
Me.txt_Date10.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date10.Location = CType(resources.GetObject("txt_Date10.Location"), System.Drawing.PointF)
Me.txt_Date10.MultiLine = False
Me.txt_Date10.Name = "txt_Date10"
Me.txt_Date10.OutputFormat = Nothing
Me.txt_Date10.Size = New System.Drawing.SizeF(0.625!, 0.1388889!)
Me.txt_Date10.Text = Nothing
'
'txt_Age10
'
Me.txt_Age10.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age10.CanGrow = False
Me.txt_Age10.DistinctField = Nothing
Me.txt_Age10.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age10.Location = CType(resources.GetObject("txt_Age10.Location"), System.Drawing.PointF)
Me.txt_Age10.MultiLine = False
Me.txt_Age10.Name = "txt_Age10"
Me.txt_Age10.OutputFormat = Nothing
Me.txt_Age10.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age10.Text = Nothing
'
'txt_Wt10
'
Me.txt_Wt10.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt10.CanGrow = False
Me.txt_Wt10.DistinctField = Nothing
Me.txt_Wt10.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt10.Location = CType(resources.GetObject("txt_Wt10.Location"), System.Drawing.PointF)
Me.txt_Wt10.MultiLine = False
Me.txt_Wt10.Name = "txt_Wt10"
Me.txt_Wt10.OutputFormat = Nothing
Me.txt_Wt10.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt10.Text = Nothing
'
'txt_Ht10
'
Me.txt_Ht10.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht10.CanGrow = False
Me.txt_Ht10.DistinctField = Nothing
Me.txt_Ht10.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht10.Location = CType(resources.GetObject("txt_Ht10.Location"), System.Drawing.PointF)
Me.txt_Ht10.MultiLine = False
Me.txt_Ht10.Name = "txt_Ht10"
Me.txt_Ht10.OutputFormat = Nothing
Me.txt_Ht10.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht10.Text = Nothing
'
'txt_BMI10
'
Me.txt_BMI10.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI10.CanGrow = False
Me.txt_BMI10.DistinctField = Nothing
Me.txt_BMI10.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI10.Location = CType(resources.GetObject("txt_BMI10.Location"), System.Drawing.PointF)
Me.txt_BMI10.MultiLine = False
Me.txt_BMI10.Name = "txt_BMI10"
Me.txt_BMI10.OutputFormat = Nothing
Me.txt_BMI10.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI10.Text = Nothing
'
'txt_Date11
'
Me.txt_Date11.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date11.CanGrow = False
Me.txt_Date11.DistinctField = Nothing
Me.txt_Date11.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date11.Location = CType(resources.GetObject("txt_Date11.Location"), System.Drawing.PointF)
Me.txt_Date11.MultiLine = False
Me.txt_Date11.Name = "txt_Date11"
Me.txt_Date11.OutputFormat = Nothing
Me.txt_Date11.Size = New System.Drawing.SizeF(0.625!, 0.125!)
Me.txt_Date11.Text = Nothing
'
'txt_Age11
'
Me.txt_Age11.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age11.CanGrow = False
Me.txt_Age11.DistinctField = Nothing
Me.txt_Age11.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age11.Location = CType(resources.GetObject("txt_Age11.Location"), System.Drawing.PointF)
Me.txt_Age11.MultiLine = False
Me.txt_Age11.Name = "txt_Age11"
Me.txt_Age11.OutputFormat = Nothing
Me.txt_Age11.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age11.Text = Nothing
'
'txt_Wt11
'
Me.txt_Wt11.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt11.CanGrow = False
Me.txt_Wt11.DistinctField = Nothing
Me.txt_Wt11.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt11.Location = CType(resources.GetObject("txt_Wt11.Location"), System.Drawing.PointF)
Me.txt_Wt11.MultiLine = False
Me.txt_Wt11.Name = "txt_Wt11"
Me.txt_Wt11.OutputFormat = Nothing
Me.txt_Wt11.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt11.Text = Nothing
'
'txt_Ht11
'
Me.txt_Ht11.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht11.CanGrow = False
Me.txt_Ht11.DistinctField = Nothing
Me.txt_Ht11.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht11.Location = CType(resources.GetObject("txt_Ht11.Location"), System.Drawing.PointF)
Me.txt_Ht11.MultiLine = False
Me.txt_Ht11.Name = "txt_Ht11"
Me.txt_Ht11.OutputFormat = Nothing
Me.txt_Ht11.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht11.Text = Nothing
'
'txt_BMI11
'
Me.txt_BMI11.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI11.CanGrow = False
Me.txt_BMI11.DistinctField = Nothing
Me.txt_BMI11.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI11.Location = CType(resources.GetObject("txt_BMI11.Location"), System.Drawing.PointF)
Me.txt_BMI11.MultiLine = False
Me.txt_BMI11.Name = "txt_BMI11"
Me.txt_BMI11.OutputFormat = Nothing
Me.txt_BMI11.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI11.Text = Nothing
'
'txt_Date12
'
Me.txt_Date12.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date12.CanGrow = False
Me.txt_Date12.DistinctField = Nothing
Me.txt_Date12.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date12.Location = CType(resources.GetObject("txt_Date12.Location"), System.Drawing.PointF)
Me.txt_Date12.MultiLine = False
Me.txt_Date12.Name = "txt_Date12"
Me.txt_Date12.OutputFormat = Nothing
Me.txt_Date12.Size = New System.Drawing.SizeF(0.625!, 0.125!)
Me.txt_Date12.Text = Nothing
'
'txt_Age12
'
Me.txt_Age12.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age12.CanGrow = False
Me.txt_Age12.DistinctField = Nothing
Me.txt_Age12.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age12.Location = CType(resources.GetObject("txt_Age12.Location"), System.Drawing.PointF)
Me.txt_Age12.MultiLine = False
Me.txt_Age12.Name = "txt_Age12"
Me.txt_Age12.OutputFormat = Nothing
Me.txt_Age12.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age12.Text = Nothing
'
'txt_Wt12
'
Me.txt_Wt12.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt12.CanGrow = False
Me.txt_Wt12.DistinctField = Nothing
Me.txt_Wt12.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt12.Location = CType(resources.GetObject("txt_Wt12.Location"), System.Drawing.PointF)
Me.txt_Wt12.MultiLine = False
Me.txt_Wt12.Name = "txt_Wt12"
Me.txt_Wt12.OutputFormat = Nothing
Me.txt_Wt12.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt12.Text = Nothing
'
'txt_Ht12
'
Me.txt_Ht12.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht12.CanGrow = False
Me.txt_Ht12.DistinctField = Nothing
Me.txt_Ht12.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht12.Location = CType(resources.GetObject("txt_Ht12.Location"), System.Drawing.PointF)
Me.txt_Ht12.MultiLine = False
Me.txt_Ht12.Name = "txt_Ht12"
Me.txt_Ht12.OutputFormat = Nothing
Me.txt_Ht12.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht12.Text = Nothing
'
'txt_BMI12
'
Me.txt_BMI12.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI12.CanGrow = False
Me.txt_BMI12.DistinctField = Nothing
Me.txt_BMI12.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI12.Location = CType(resources.GetObject("txt_BMI12.Location"), System.Drawing.PointF)
Me.txt_BMI12.MultiLine = False
Me.txt_BMI12.Name = "txt_BMI12"
Me.txt_BMI12.OutputFormat = Nothing
Me.txt_BMI12.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI12.Text = Nothing
'
'txt_Date13
'
Me.txt_Date13.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Date13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Date13.CanGrow = False
Me.txt_Date13.DistinctField = Nothing
Me.txt_Date13.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Date13.Location = CType(resources.GetObject("txt_Date13.Location"), System.Drawing.PointF)
Me.txt_Date13.MultiLine = False
Me.txt_Date13.Name = "txt_Date13"
Me.txt_Date13.OutputFormat = Nothing
Me.txt_Date13.Size = New System.Drawing.SizeF(0.625!, 0.125!)
Me.txt_Date13.Text = Nothing
'
'txt_Age13
'
Me.txt_Age13.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Age13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Age13.CanGrow = False
Me.txt_Age13.DistinctField = Nothing
Me.txt_Age13.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Age13.Location = CType(resources.GetObject("txt_Age13.Location"), System.Drawing.PointF)
Me.txt_Age13.MultiLine = False
Me.txt_Age13.Name = "txt_Age13"
Me.txt_Age13.OutputFormat = Nothing
Me.txt_Age13.Size = New System.Drawing.SizeF(0.5!, 0.1388889!)
Me.txt_Age13.Text = Nothing
'
'txt_Wt13
'
Me.txt_Wt13.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Wt13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Wt13.CanGrow = False
Me.txt_Wt13.DistinctField = Nothing
Me.txt_Wt13.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Wt13.Location = CType(resources.GetObject("txt_Wt13.Location"), System.Drawing.PointF)
Me.txt_Wt13.MultiLine = False
Me.txt_Wt13.Name = "txt_Wt13"
Me.txt_Wt13.OutputFormat = Nothing
Me.txt_Wt13.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Wt13.Text = Nothing
'
'txt_Ht13
'
Me.txt_Ht13.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_Ht13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Ht13.CanGrow = False
Me.txt_Ht13.DistinctField = Nothing
Me.txt_Ht13.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Ht13.Location = CType(resources.GetObject("txt_Ht13.Location"), System.Drawing.PointF)
Me.txt_Ht13.MultiLine = False
Me.txt_Ht13.Name = "txt_Ht13"
Me.txt_Ht13.OutputFormat = Nothing
Me.txt_Ht13.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_Ht13.Text = Nothing
'
'txt_BMI13
'
Me.txt_BMI13.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
Me.txt_BMI13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_BMI13.CanGrow = False
Me.txt_BMI13.DistinctField = Nothing
Me.txt_BMI13.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_BMI13.Location = CType(resources.GetObject("txt_BMI13.Location"), System.Drawing.PointF)
Me.txt_BMI13.MultiLine = False
Me.txt_BMI13.Name = "txt_BMI13"
Me.txt_BMI13.OutputFormat = Nothing
Me.txt_BMI13.Size = New System.Drawing.SizeF(0.5625!, 0.1388889!)
Me.txt_BMI13.Text = Nothing
'
'txt_Comments0
'
Me.txt_Comments0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments0.CanGrow = False
Me.txt_Comments0.DistinctField = Nothing
Me.txt_Comments0.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments0.Location = CType(resources.GetObject("txt_Comments0.Location"), System.Drawing.PointF)
Me.txt_Comments0.MultiLine = False
Me.txt_Comments0.Name = "txt_Comments0"
Me.txt_Comments0.OutputFormat = Nothing
Me.txt_Comments0.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments0.Text = Nothing
'
'txt_Comments1
'
Me.txt_Comments1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments1.CanGrow = False
Me.txt_Comments1.DistinctField = Nothing
Me.txt_Comments1.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments1.Location = CType(resources.GetObject("txt_Comments1.Location"), System.Drawing.PointF)
Me.txt_Comments1.MultiLine = False
Me.txt_Comments1.Name = "txt_Comments1"
Me.txt_Comments1.OutputFormat = Nothing
Me.txt_Comments1.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments1.Text = Nothing
'
'txt_Comments2
'
Me.txt_Comments2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments2.CanGrow = False
Me.txt_Comments2.DistinctField = Nothing
Me.txt_Comments2.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments2.Location = CType(resources.GetObject("txt_Comments2.Location"), System.Drawing.PointF)
Me.txt_Comments2.MultiLine = False
Me.txt_Comments2.Name = "txt_Comments2"
Me.txt_Comments2.OutputFormat = Nothing
Me.txt_Comments2.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments2.Text = Nothing
'
'txt_Comments3
'
Me.txt_Comments3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments3.CanGrow = False
Me.txt_Comments3.DistinctField = Nothing
Me.txt_Comments3.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments3.Location = CType(resources.GetObject("txt_Comments3.Location"), System.Drawing.PointF)
Me.txt_Comments3.MultiLine = False
Me.txt_Comments3.Name = "txt_Comments3"
Me.txt_Comments3.OutputFormat = Nothing
Me.txt_Comments3.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments3.Text = Nothing
'
'txt_Comments4
'
Me.txt_Comments4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments4.CanGrow = False
Me.txt_Comments4.DistinctField = Nothing
Me.txt_Comments4.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments4.Location = CType(resources.GetObject("txt_Comments4.Location"), System.Drawing.PointF)
Me.txt_Comments4.MultiLine = False
Me.txt_Comments4.Name = "txt_Comments4"
Me.txt_Comments4.OutputFormat = Nothing
Me.txt_Comments4.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments4.Text = Nothing
'
'txt_Comments5
'
Me.txt_Comments5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments5.CanGrow = False
Me.txt_Comments5.DistinctField = Nothing
Me.txt_Comments5.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments5.Location = CType(resources.GetObject("txt_Comments5.Location"), System.Drawing.PointF)
Me.txt_Comments5.MultiLine = False
Me.txt_Comments5.Name = "txt_Comments5"
Me.txt_Comments5.OutputFormat = Nothing
Me.txt_Comments5.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments5.Text = Nothing
'
'txt_Comments6
'
Me.txt_Comments6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments6.CanGrow = False
Me.txt_Comments6.DistinctField = Nothing
Me.txt_Comments6.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments6.Location = CType(resources.GetObject("txt_Comments6.Location"), System.Drawing.PointF)
Me.txt_Comments6.MultiLine = False
Me.txt_Comments6.Name = "txt_Comments6"
Me.txt_Comments6.OutputFormat = Nothing
Me.txt_Comments6.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments6.Text = Nothing
'
'txt_Comments7
'
Me.txt_Comments7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments7.CanGrow = False
Me.txt_Comments7.DistinctField = Nothing
Me.txt_Comments7.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments7.Location = CType(resources.GetObject("txt_Comments7.Location"), System.Drawing.PointF)
Me.txt_Comments7.MultiLine = False
Me.txt_Comments7.Name = "txt_Comments7"
Me.txt_Comments7.OutputFormat = Nothing
Me.txt_Comments7.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments7.Text = Nothing
'
'txt_Comments8
'
Me.txt_Comments8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments8.CanGrow = False
Me.txt_Comments8.DistinctField = Nothing
Me.txt_Comments8.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments8.Location = CType(resources.GetObject("txt_Comments8.Location"), System.Drawing.PointF)
Me.txt_Comments8.MultiLine = False
Me.txt_Comments8.Name = "txt_Comments8"
Me.txt_Comments8.OutputFormat = Nothing
Me.txt_Comments8.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments8.Text = Nothing
'
'txt_Comments9
'
Me.txt_Comments9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments9.CanGrow = False
Me.txt_Comments9.DistinctField = Nothing
Me.txt_Comments9.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments9.Location = CType(resources.GetObject("txt_Comments9.Location"), System.Drawing.PointF)
Me.txt_Comments9.MultiLine = False
Me.txt_Comments9.Name = "txt_Comments9"
Me.txt_Comments9.OutputFormat = Nothing
Me.txt_Comments9.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments9.Text = Nothing
'
'txt_Comments10
'
Me.txt_Comments10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments10.CanGrow = False
Me.txt_Comments10.DistinctField = Nothing
Me.txt_Comments10.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments10.Location = CType(resources.GetObject("txt_Comments10.Location"), System.Drawing.PointF)
Me.txt_Comments10.MultiLine = False
Me.txt_Comments10.Name = "txt_Comments10"
Me.txt_Comments10.OutputFormat = Nothing
Me.txt_Comments10.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments10.Text = Nothing
'
'txt_Comments11
'
Me.txt_Comments11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments11.CanGrow = False
Me.txt_Comments11.DistinctField = Nothing
Me.txt_Comments11.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments11.Location = CType(resources.GetObject("txt_Comments11.Location"), System.Drawing.PointF)
Me.txt_Comments11.MultiLine = False
Me.txt_Comments11.Name = "txt_Comments11"
Me.txt_Comments11.OutputFormat = Nothing
Me.txt_Comments11.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments11.Text = Nothing
'
'txt_Comments12
'
Me.txt_Comments12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments12.CanGrow = False
Me.txt_Comments12.DistinctField = Nothing
Me.txt_Comments12.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments12.Location = CType(resources.GetObject("txt_Comments12.Location"), System.Drawing.PointF)
Me.txt_Comments12.MultiLine = False
Me.txt_Comments12.Name = "txt_Comments12"
Me.txt_Comments12.OutputFormat = Nothing
Me.txt_Comments12.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments12.Text = Nothing
'
'txt_Comments13
'
Me.txt_Comments13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.txt_Comments13.CanGrow = False
Me.txt_Comments13.DistinctField = Nothing
Me.txt_Comments13.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 8.5!, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular, GrapeCity.ActiveReports.Document.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txt_Comments13.Location = CType(resources.GetObject("txt_Comments13.Location"), System.Drawing.PointF)
Me.txt_Comments13.MultiLine = False
Me.txt_Comments13.Name = "txt_Comments13"
Me.txt_Comments13.OutputFormat = Nothing
Me.txt_Comments13.Size = New System.Drawing.SizeF(1.5625!, 0.1388889!)
Me.txt_Comments13.Text = Nothing
'
'PT_0
'
Me.PT_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_0.Location = CType(resources.GetObject("PT_0.Location"), System.Drawing.PointF)
Me.PT_0.Name = "PT_0"
Me.PT_0.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_0.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_0.Visible = False
'
'PT_1
'
Me.PT_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_1.Location = CType(resources.GetObject("PT_1.Location"), System.Drawing.PointF)
Me.PT_1.Name = "PT_1"
Me.PT_1.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_1.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_1.Visible = False
'
'PT_2
'
Me.PT_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_2.Location = CType(resources.GetObject("PT_2.Location"), System.Drawing.PointF)
Me.PT_2.Name = "PT_2"
Me.PT_2.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_2.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_2.Visible = False
'
'PT_3
'
Me.PT_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_3.Location = CType(resources.GetObject("PT_3.Location"), System.Drawing.PointF)
Me.PT_3.Name = "PT_3"
Me.PT_3.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_3.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_3.Visible = False
'
'PT_4
'
Me.PT_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_4.Location = CType(resources.GetObject("PT_4.Location"), System.Drawing.PointF)
Me.PT_4.Name = "PT_4"
Me.PT_4.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_4.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_4.Visible = False
'
'PT_5
'
Me.PT_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_5.Location = CType(resources.GetObject("PT_5.Location"), System.Drawing.PointF)
Me.PT_5.Name = "PT_5"
Me.PT_5.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_5.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_5.Visible = False
'
'PT_6
'
Me.PT_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_6.Location = CType(resources.GetObject("PT_6.Location"), System.Drawing.PointF)
Me.PT_6.Name = "PT_6"
Me.PT_6.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_6.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_6.Visible = False
'
'PT_7
'
Me.PT_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_7.Location = CType(resources.GetObject("PT_7.Location"), System.Drawing.PointF)
Me.PT_7.Name = "PT_7"
Me.PT_7.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_7.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_7.Visible = False
'
'PT_8
'
Me.PT_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_8.Location = CType(resources.GetObject("PT_8.Location"), System.Drawing.PointF)
Me.PT_8.Name = "PT_8"
Me.PT_8.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_8.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_8.Visible = False
'
'PT_9
'
Me.PT_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_9.Location = CType(resources.GetObject("PT_9.Location"), System.Drawing.PointF)
Me.PT_9.Name = "PT_9"
Me.PT_9.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_9.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_9.Visible = False
'
'PT_10
'
Me.PT_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_10.Location = CType(resources.GetObject("PT_10.Location"), System.Drawing.PointF)
Me.PT_10.Name = "PT_10"
Me.PT_10.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_10.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_10.Visible = False
'
'PT_11
'
Me.PT_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_11.Location = CType(resources.GetObject("PT_11.Location"), System.Drawing.PointF)
Me.PT_11.Name = "PT_11"
Me.PT_11.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_11.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_11.Visible = False
'
'PT_12
'
Me.PT_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_12.Location = CType(resources.GetObject("PT_12.Location"), System.Drawing.PointF)
Me.PT_12.Name = "PT_12"
Me.PT_12.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_12.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_12.Visible = False
'
'PT_13
'
Me.PT_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_13.Location = CType(resources.GetObject("PT_13.Location"), System.Drawing.PointF)
Me.PT_13.Name = "PT_13"
Me.PT_13.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_13.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_13.Visible = False
'
'PT_14
'
Me.PT_14.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
Me.PT_14.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_14.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_14.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_14.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
Me.PT_14.Location = CType(resources.GetObject("PT_14.Location"), System.Drawing.PointF)
Me.PT_14.Name = "PT_14"
Me.PT_14.Size = New System.Drawing.SizeF(0.0625!, 0.0625!)
Me.PT_14.Style = GrapeCity.ActiveReports.SectionReportModel.ShapeType.Ellipse
Me.PT_14.Visible = False
'
'PageFooter
'
Me.PageFooter.Height = 0!
Me.PageFooter.Name = "PageFooter"
'
'RptChartBMI
'
Me.PageSettings.Margins.Bottom = 0.5!
Me.PageSettings.Margins.Left = 0.5!
Me.PageSettings.Margins.Right = 0.4166667!
Me.PageSettings.Margins.Top = 0.5!
Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
Me.PageSettings.PaperHeight = 11.0!
Me.PageSettings.PaperWidth = 8.5!
Me.PrintWidth = 7.5625!
Me.ScriptLanguage = "VB.NET"
Me.Sections.Add(Me.PageHeader)
Me.Sections.Add(Me.Detail)
Me.Sections.Add(Me.PageFooter)
CType(Me.Img_Chart, System.ComponentModel.ISupportInitialize).EndInit()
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
CType(Me.txt_Date9, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Age9, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Wt9, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Ht9, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_BMI9, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Date10, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Age10, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Wt10, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Ht10, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_BMI10, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Date11, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Age11, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Wt11, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Ht11, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_BMI11, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Date12, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Age12, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Wt12, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Ht12, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_BMI12, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Date13, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Age13, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Wt13, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Ht13, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_BMI13, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments0, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments1, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments2, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments3, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments4, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments5, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments6, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments7, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments8, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments9, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments10, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments11, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments12, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txt_Comments13, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
