<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RptOregonComplSub3
    Inherits NABaseRpt

    'Section report overrides Dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (ARcomponents IsNot Nothing) Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(GetType(RptOregonComplSub3))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lblHdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr1a = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr3a = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr4a = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr4b = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr7a = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr7b = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lblHdr8a = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line3 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line4 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line5 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line6 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line7 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line8 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line9 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line10 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line11 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_StudName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Parent = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Field1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Field2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Field3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Field4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Field5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.chk_NoRec = New GrapeCity.ActiveReports.SectionReportModel.CheckBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lblHdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr1a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr3a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr4a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr4b, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr7a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr7b, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHdr8a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Parent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Field1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Field2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Field3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Field4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Field5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_NoRec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lblHdr1, Me.lblHdr1a, Me.lblHdr2, Me.lblHdr3, Me.lblHdr3a, Me.lblHdr4, Me.lblHdr4a, Me.lblHdr4b, Me.lblHdr5, Me.lblHdr6, Me.lblHdr7, Me.lblHdr8, Me.lblHdr7a, Me.lblHdr7b, Me.lblHdr8a, Me.Line1, Me.Line2, Me.Line3, Me.Line4, Me.Line5, Me.Line6, Me.Line7, Me.Line8, Me.Line9, Me.Line10, Me.Line11})
        Me.PageHeader.Height = 1.395833!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblHdr1
        '
        Me.lblHdr1.Height = 0.1875!
        Me.lblHdr1.HyperLink = Nothing
        Me.lblHdr1.Left = 0.063!
        Me.lblHdr1.Name = "lblHdr1"
        Me.lblHdr1.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr1.Text = "Child's Name"
        Me.lblHdr1.Top = 0.8330001!
        Me.lblHdr1.Width = 1.9375!
        '
        'lblHdr1a
        '
        Me.lblHdr1a.Height = 0.1875!
        Me.lblHdr1a.HyperLink = Nothing
        Me.lblHdr1a.Left = 0.063!
        Me.lblHdr1a.Name = "lblHdr1a"
        Me.lblHdr1a.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr1a.Text = "(Last Name First)"
        Me.lblHdr1a.Top = 1.0205!
        Me.lblHdr1a.Width = 1.9375!
        '
        'lblHdr2
        '
        Me.lblHdr2.Height = 0.375!
        Me.lblHdr2.HyperLink = Nothing
        Me.lblHdr2.Left = 2.0005!
        Me.lblHdr2.Name = "lblHdr2"
        Me.lblHdr2.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr2.Text = "Grade and Birthdate"
        Me.lblHdr2.Top = 0.8330001!
        Me.lblHdr2.Width = 0.8125!
        '
        'lblHdr3
        '
        Me.lblHdr3.Height = 0.1875!
        Me.lblHdr3.HyperLink = Nothing
        Me.lblHdr3.Left = 2.813!
        Me.lblHdr3.Name = "lblHdr3"
        Me.lblHdr3.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr3.Text = "Parent's Name And Current"
        Me.lblHdr3.Top = 0.8330001!
        Me.lblHdr3.Width = 2.4375!
        '
        'lblHdr3a
        '
        Me.lblHdr3a.Height = 0.1875!
        Me.lblHdr3a.HyperLink = Nothing
        Me.lblHdr3a.Left = 2.813!
        Me.lblHdr3a.Name = "lblHdr3a"
        Me.lblHdr3a.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr3a.Text = "Mailing Address"
        Me.lblHdr3a.Top = 1.0205!
        Me.lblHdr3a.Width = 2.4375!
        '
        'lblHdr4
        '
        Me.lblHdr4.Height = 0.1875!
        Me.lblHdr4.HyperLink = Nothing
        Me.lblHdr4.Left = 5.2505!
        Me.lblHdr4.Name = "lblHdr4"
        Me.lblHdr4.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr4.Text = "Exclusion"
        Me.lblHdr4.Top = 0.8330001!
        Me.lblHdr4.Width = 1.0!
        '
        'lblHdr4a
        '
        Me.lblHdr4a.Height = 0.1875!
        Me.lblHdr4a.HyperLink = Nothing
        Me.lblHdr4a.Left = 5.2505!
        Me.lblHdr4a.Name = "lblHdr4a"
        Me.lblHdr4a.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr4a.Text = "Order"
        Me.lblHdr4a.Top = 1.0205!
        Me.lblHdr4a.Width = 1.0!
        '
        'lblHdr4b
        '
        Me.lblHdr4b.Height = 0.1875!
        Me.lblHdr4b.HyperLink = Nothing
        Me.lblHdr4b.Left = 5.2505!
        Me.lblHdr4b.Name = "lblHdr4b"
        Me.lblHdr4b.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr4b.Text = "Mailed? Y/N"
        Me.lblHdr4b.Top = 1.208!
        Me.lblHdr4b.Width = 1.0!
        '
        'lblHdr5
        '
        Me.lblHdr5.Height = 0.1875!
        Me.lblHdr5.HyperLink = Nothing
        Me.lblHdr5.Left = 6.2505!
        Me.lblHdr5.Name = "lblHdr5"
        Me.lblHdr5.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr5.Text = "Date"
        Me.lblHdr5.Top = 0.8330001!
        Me.lblHdr5.Width = 0.875!
        '
        'lblHdr6
        '
        Me.lblHdr6.Height = 0.1875!
        Me.lblHdr6.HyperLink = Nothing
        Me.lblHdr6.Left = 7.1255!
        Me.lblHdr6.Name = "lblHdr6"
        Me.lblHdr6.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr6.Text = "Vaccines"
        Me.lblHdr6.Top = 0.8330001!
        Me.lblHdr6.Width = 1.0625!
        '
        'lblHdr7
        '
        Me.lblHdr7.Height = 0.1875!
        Me.lblHdr7.HyperLink = Nothing
        Me.lblHdr7.Left = 8.188!
        Me.lblHdr7.Name = "lblHdr7"
        Me.lblHdr7.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr7.Text = "Date"
        Me.lblHdr7.Top = 0.8330001!
        Me.lblHdr7.Width = 0.875!
        '
        'lblHdr8
        '
        Me.lblHdr8.Height = 0.1875!
        Me.lblHdr8.HyperLink = Nothing
        Me.lblHdr8.Left = 9.063!
        Me.lblHdr8.Name = "lblHdr8"
        Me.lblHdr8.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr8.Text = "Excluded?"
        Me.lblHdr8.Top = 0.8330001!
        Me.lblHdr8.Width = 0.875!
        '
        'lblHdr7a
        '
        Me.lblHdr7a.Height = 0.1875!
        Me.lblHdr7a.HyperLink = Nothing
        Me.lblHdr7a.Left = 8.188!
        Me.lblHdr7a.Name = "lblHdr7a"
        Me.lblHdr7a.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr7a.Text = "Orders"
        Me.lblHdr7a.Top = 1.0205!
        Me.lblHdr7a.Width = 0.875!
        '
        'lblHdr7b
        '
        Me.lblHdr7b.Height = 0.1875!
        Me.lblHdr7b.HyperLink = Nothing
        Me.lblHdr7b.Left = 8.188!
        Me.lblHdr7b.Name = "lblHdr7b"
        Me.lblHdr7b.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr7b.Text = "Cancelled"
        Me.lblHdr7b.Top = 1.208!
        Me.lblHdr7b.Width = 0.875!
        '
        'lblHdr8a
        '
        Me.lblHdr8a.Height = 0.1875!
        Me.lblHdr8a.HyperLink = Nothing
        Me.lblHdr8a.Left = 9.063!
        Me.lblHdr8a.Name = "lblHdr8a"
        Me.lblHdr8a.Style = "text-align: center; ddo-char-set: 0"
        Me.lblHdr8a.Text = "Y/N"
        Me.lblHdr8a.Top = 1.0205!
        Me.lblHdr8a.Width = 0.875!
        '
        'Line1
        '
        Me.Line1.Height = 0.625!
        Me.Line1.Left = 0.0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.0!
        Me.Line1.Width = 0.0!
        Me.Line1.X1 = 0.0!
        Me.Line1.X2 = 0.0!
        Me.Line1.Y1 = 0.0!
        Me.Line1.Y2 = 0.625!
        '
        'Line2
        '
        Me.Line2.Height = 0.0!
        Me.Line2.Left = 0.0!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.0!
        Me.Line2.Width = 10.0!
        Me.Line2.X1 = 0.0!
        Me.Line2.X2 = 10.0!
        Me.Line2.Y1 = 0.0!
        Me.Line2.Y2 = 0.0!
        '
        'Line3
        '
        Me.Line3.Height = 0.0!
        Me.Line3.Left = 0.000500001!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 1.3955!
        Me.Line3.Width = 10.0!
        Me.Line3.X1 = 0.000500001!
        Me.Line3.X2 = 10.0005!
        Me.Line3.Y1 = 1.3955!
        Me.Line3.Y2 = 1.3955!
        '
        'Line4
        '
        Me.Line4.Height = 0.625!
        Me.Line4.Left = 10.0!
        Me.Line4.LineWeight = 1.0!
        Me.Line4.Name = "Line4"
        Me.Line4.Top = 0.0!
        Me.Line4.Width = 0.0!
        Me.Line4.X1 = 10.0!
        Me.Line4.X2 = 10.0!
        Me.Line4.Y1 = 0.0!
        Me.Line4.Y2 = 0.625!
        '
        'Line5
        '
        Me.Line5.Height = 0.6249998!
        Me.Line5.Left = 9.063!
        Me.Line5.LineWeight = 1.0!
        Me.Line5.Name = "Line5"
        Me.Line5.Top = 0.7705001!
        Me.Line5.Width = 0.0!
        Me.Line5.X1 = 9.063!
        Me.Line5.X2 = 9.063!
        Me.Line5.Y1 = 0.7705001!
        Me.Line5.Y2 = 1.3955!
        '
        'Line6
        '
        Me.Line6.Height = 0.6249998!
        Me.Line6.Left = 8.188!
        Me.Line6.LineWeight = 1.0!
        Me.Line6.Name = "Line6"
        Me.Line6.Top = 0.7705001!
        Me.Line6.Width = 0.0!
        Me.Line6.X1 = 8.188!
        Me.Line6.X2 = 8.188!
        Me.Line6.Y1 = 0.7705001!
        Me.Line6.Y2 = 1.3955!
        '
        'Line7
        '
        Me.Line7.Height = 0.6249998!
        Me.Line7.Left = 7.1255!
        Me.Line7.LineWeight = 1.0!
        Me.Line7.Name = "Line7"
        Me.Line7.Top = 0.7705001!
        Me.Line7.Width = 0.0!
        Me.Line7.X1 = 7.1255!
        Me.Line7.X2 = 7.1255!
        Me.Line7.Y1 = 0.7705001!
        Me.Line7.Y2 = 1.3955!
        '
        'Line8
        '
        Me.Line8.Height = 0.6249998!
        Me.Line8.Left = 6.2505!
        Me.Line8.LineWeight = 1.0!
        Me.Line8.Name = "Line8"
        Me.Line8.Top = 0.7705001!
        Me.Line8.Width = 0.0!
        Me.Line8.X1 = 6.2505!
        Me.Line8.X2 = 6.2505!
        Me.Line8.Y1 = 0.7705001!
        Me.Line8.Y2 = 1.3955!
        '
        'Line9
        '
        Me.Line9.Height = 0.6249998!
        Me.Line9.Left = 5.2505!
        Me.Line9.LineWeight = 1.0!
        Me.Line9.Name = "Line9"
        Me.Line9.Top = 0.7705001!
        Me.Line9.Width = 0.0!
        Me.Line9.X1 = 5.2505!
        Me.Line9.X2 = 5.2505!
        Me.Line9.Y1 = 0.7705001!
        Me.Line9.Y2 = 1.3955!
        '
        'Line10
        '
        Me.Line10.Height = 0.6249998!
        Me.Line10.Left = 2.813!
        Me.Line10.LineWeight = 1.0!
        Me.Line10.Name = "Line10"
        Me.Line10.Top = 0.7705001!
        Me.Line10.Width = 0.0!
        Me.Line10.X1 = 2.813!
        Me.Line10.X2 = 2.813!
        Me.Line10.Y1 = 0.7705001!
        Me.Line10.Y2 = 1.3955!
        '
        'Line11
        '
        Me.Line11.Height = 0.6249998!
        Me.Line11.Left = 2.0005!
        Me.Line11.LineWeight = 1.0!
        Me.Line11.Name = "Line11"
        Me.Line11.Top = 0.7705001!
        Me.Line11.Width = 0.0!
        Me.Line11.X1 = 2.0005!
        Me.Line11.X2 = 2.0005!
        Me.Line11.Y1 = 0.7705001!
        Me.Line11.Y2 = 1.3955!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_StudName, Me.txt_Grade, Me.txt_Parent, Me.Field1, Me.Field2, Me.Field3, Me.Field4, Me.Field5, Me.chk_NoRec})
        Me.Detail.Height = 0.5520834!
        Me.Detail.Name = "Detail"
        '
        'txt_StudName
        '
        Me.txt_StudName.Border.BottomColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_StudName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_StudName.Border.LeftColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_StudName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_StudName.Border.RightColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_StudName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_StudName.Border.TopColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_StudName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_StudName.Height = 0.25!
        Me.txt_StudName.Left = 0.0!
        Me.txt_StudName.Name = "txt_StudName"
        Me.txt_StudName.Style = "vertical-align: top; ddo-char-set: 0"
        Me.txt_StudName.Text = Nothing
        Me.txt_StudName.Top = 0.0!
        Me.txt_StudName.Width = 2.0!
        '
        'txt_Grade
        '
        Me.txt_Grade.Border.BottomColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_Grade.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_Grade.Border.LeftColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_Grade.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_Grade.Border.RightColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_Grade.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_Grade.Border.TopColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_Grade.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_Grade.Height = 0.4375!
        Me.txt_Grade.Left = 2.0!
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: center; vertical-align: top; ddo-char-set: 0"
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0!
        Me.txt_Grade.Width = 0.8125!
        '
        'txt_Parent
        '
        Me.txt_Parent.Border.BottomColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_Parent.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_Parent.Border.LeftColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_Parent.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_Parent.Border.RightColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_Parent.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_Parent.Border.TopColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt_Parent.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.txt_Parent.Height = 0.4375!
        Me.txt_Parent.Left = 2.8125!
        Me.txt_Parent.Name = "txt_Parent"
        Me.txt_Parent.Style = "vertical-align: top; ddo-char-set: 0"
        Me.txt_Parent.Text = Nothing
        Me.txt_Parent.Top = 0.0!
        Me.txt_Parent.Width = 2.4375!
        '
        'Field1
        '
        Me.Field1.Border.BottomColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field1.Border.LeftColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field1.Border.RightColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field1.Border.TopColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field1.Height = 0.25!
        Me.Field1.Left = 5.25!
        Me.Field1.Name = "Field1"
        Me.Field1.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.Field1.Text = Nothing
        Me.Field1.Top = 0.0!
        Me.Field1.Width = 1.0!
        '
        'Field2
        '
        Me.Field2.Border.BottomColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field2.Border.LeftColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field2.Border.RightColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field2.Border.TopColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field2.Height = 0.25!
        Me.Field2.Left = 6.25!
        Me.Field2.Name = "Field2"
        Me.Field2.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.Field2.Text = Nothing
        Me.Field2.Top = 0.0!
        Me.Field2.Width = 0.875!
        '
        'Field3
        '
        Me.Field3.Border.BottomColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field3.Border.LeftColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field3.Border.RightColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field3.Border.TopColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field3.Height = 0.4375!
        Me.Field3.Left = 7.125!
        Me.Field3.Name = "Field3"
        Me.Field3.Style = "text-align: center; vertical-align: top; ddo-char-set: 0"
        Me.Field3.Text = Nothing
        Me.Field3.Top = 0.0!
        Me.Field3.Width = 1.0625!
        '
        'Field4
        '
        Me.Field4.Border.BottomColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field4.Border.LeftColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field4.Border.RightColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field4.Border.TopColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field4.Height = 0.25!
        Me.Field4.Left = 8.1875!
        Me.Field4.Name = "Field4"
        Me.Field4.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.Field4.Text = Nothing
        Me.Field4.Top = 0.0!
        Me.Field4.Width = 0.875!
        '
        'Field5
        '
        Me.Field5.Border.BottomColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field5.Border.LeftColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field5.Border.RightColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field5.Border.TopColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Field5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.Solid
        Me.Field5.Height = 0.25!
        Me.Field5.Left = 9.0625!
        Me.Field5.Name = "Field5"
        Me.Field5.Style = "text-align: center; vertical-align: middle; ddo-char-set: 0"
        Me.Field5.Text = Nothing
        Me.Field5.Top = 0.0!
        Me.Field5.Width = 0.9375!
        '
        'chk_NoRec
        '
        Me.chk_NoRec.Height = 0.178!
        Me.chk_NoRec.Left = 0.0!
        Me.chk_NoRec.Name = "chk_NoRec"
        Me.chk_NoRec.Style = ""
        Me.chk_NoRec.Text = "Check if no record"
        Me.chk_NoRec.Top = 0.26!
        Me.chk_NoRec.Width = 1.938!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.2604167!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptOregonComplSub3
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.75!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.75!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0005!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblHdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr1a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr3a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr4a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr4b, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr7a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr7b, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHdr8a, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Parent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Field1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Field2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Field3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Field4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Field5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_NoRec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lblHdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr1a As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr3a As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr4a As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr4b As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr7a As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr7b As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lblHdr8a As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line3 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line4 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line5 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line6 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line7 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line8 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line9 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line10 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents Line11 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_StudName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Parent As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Field1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Field2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Field3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Field4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents Field5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents chk_NoRec As GrapeCity.ActiveReports.SectionReportModel.CheckBox
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
End Class
