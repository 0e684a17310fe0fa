Imports System.Resources

Partial Public Class RptMoActivity
    Inherits NABaseRpt

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As ResourceManager = New ResourceManager(GetType(RptMoActivity))
        Me.PageHeader1 = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_MA_1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_MA_2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_MA_3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_MA_4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_MA_5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_MA_6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Tot_1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Tot_0 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Tot_2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_21 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_22 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_23 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_24 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Tot_3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_21 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_22 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_23 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_24 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_25 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_25 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_31 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_32 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_33 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_34 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Tot_4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_31 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_32 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_33 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_34 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_35 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_35 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_41 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_42 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_43 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_44 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Tot_5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_41 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_42 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_43 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_44 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Day_45 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Date_45 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line3 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line4 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Detail1 = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_RowHdr = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_01 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_02 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_03 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_04 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_05 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_T0 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_11 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_12 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_13 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_14 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_15 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_T1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_21 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_22 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_23 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_24 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_25 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_T2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_31 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_32 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_33 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_34 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_35 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_T3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_41 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_42 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_43 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_44 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_45 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_T4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TT = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line6 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line7 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line8 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line9 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Line10 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.PageFooter1 = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.Line5 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        CType(Me.lbl_MA_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_MA_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_MA_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_MA_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_MA_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_MA_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Tot_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Tot_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Tot_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Tot_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Tot_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Tot_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Day_45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Date_45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_RowHdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_T0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_T1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_T2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_T3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_T4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader1
        '
        Me.PageHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_MA_1, Me.lin_Header1, Me.lbl_MA_2, Me.lbl_MA_3, Me.lbl_MA_4, Me.lbl_MA_5, Me.lbl_MA_6, Me.lbl_Date_1, Me.lbl_Date_2, Me.lbl_Date_3, Me.lbl_Date_4, Me.lbl_Tot_1, Me.lbl_Day_1, Me.lbl_Day_2, Me.lbl_Day_3, Me.lbl_Day_4, Me.lbl_Day_5, Me.lbl_Date_5, Me.lbl_Tot_0, Me.lbl_Date_11, Me.lbl_Date_12, Me.lbl_Date_13, Me.lbl_Date_14, Me.lbl_Tot_2, Me.lbl_Day_11, Me.lbl_Day_12, Me.lbl_Day_13, Me.lbl_Day_14, Me.lbl_Day_15, Me.lbl_Date_15, Me.lbl_Date_21, Me.lbl_Date_22, Me.lbl_Date_23, Me.lbl_Date_24, Me.lbl_Tot_3, Me.lbl_Day_21, Me.lbl_Day_22, Me.lbl_Day_23, Me.lbl_Day_24, Me.lbl_Day_25, Me.lbl_Date_25, Me.lbl_Date_31, Me.lbl_Date_32, Me.lbl_Date_33, Me.lbl_Date_34, Me.lbl_Tot_4, Me.lbl_Day_31, Me.lbl_Day_32, Me.lbl_Day_33, Me.lbl_Day_34, Me.lbl_Day_35, Me.lbl_Date_35, Me.lbl_Date_41, Me.lbl_Date_42, Me.lbl_Date_43, Me.lbl_Date_44, Me.lbl_Tot_5, Me.lbl_Day_41, Me.lbl_Day_42, Me.lbl_Day_43, Me.lbl_Day_44, Me.lbl_Day_45, Me.lbl_Date_45, Me.Line1, Me.Line2, Me.Line3, Me.Line4, Me.Line5})
        Me.PageHeader1.Height = 1.361112!
        Me.PageHeader1.Name = "PageHeader1"
        '
        'lbl_MA_1
        '
        Me.lbl_MA_1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_MA_1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_MA_1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_MA_1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_MA_1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_1.Height = 0.1875!
        Me.lbl_MA_1.HyperLink = Nothing
        Me.lbl_MA_1.Left = 0.0625!
        Me.lbl_MA_1.Name = "lbl_MA_1"
        Me.lbl_MA_1.Style = ""
        Me.lbl_MA_1.Text = "Service"
        Me.lbl_MA_1.Top = 1.1875!
        Me.lbl_MA_1.Width = 0.9375!
        '
        'lin_Header1
        '
        Me.lin_Header1.Border.BottomColor = System.Drawing.Color.Black
        Me.lin_Header1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header1.Border.LeftColor = System.Drawing.Color.Black
        Me.lin_Header1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header1.Border.RightColor = System.Drawing.Color.Black
        Me.lin_Header1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header1.Border.TopColor = System.Drawing.Color.Black
        Me.lin_Header1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header1.Height = 0.0!
        Me.lin_Header1.Left = 0.0!
        Me.lin_Header1.LineWeight = 1.0!
        Me.lin_Header1.Name = "lin_Header1"
        Me.lin_Header1.Top = 1.375!
        Me.lin_Header1.Width = 10.4375!
        Me.lin_Header1.X1 = 0.0!
        Me.lin_Header1.X2 = 10.4375!
        Me.lin_Header1.Y1 = 1.375!
        Me.lin_Header1.Y2 = 1.375!
        '
        'lbl_MA_2
        '
        Me.lbl_MA_2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_MA_2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_MA_2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_MA_2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_MA_2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_2.Height = 0.1875!
        Me.lbl_MA_2.HyperLink = Nothing
        Me.lbl_MA_2.Left = 1.0!
        Me.lbl_MA_2.Name = "lbl_MA_2"
        Me.lbl_MA_2.Style = "text-align: center; font-weight: bold; font-size: 9.75pt; "
        Me.lbl_MA_2.Text = "Week 1"
        Me.lbl_MA_2.Top = 0.8125!
        Me.lbl_MA_2.Width = 1.8125!
        '
        'lbl_MA_3
        '
        Me.lbl_MA_3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_MA_3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_MA_3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_MA_3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_MA_3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_3.Height = 0.1875!
        Me.lbl_MA_3.HyperLink = Nothing
        Me.lbl_MA_3.Left = 2.8125!
        Me.lbl_MA_3.Name = "lbl_MA_3"
        Me.lbl_MA_3.Style = "text-align: center; font-weight: bold; font-size: 9.75pt; "
        Me.lbl_MA_3.Text = "Week 2"
        Me.lbl_MA_3.Top = 0.8125!
        Me.lbl_MA_3.Width = 1.8125!
        '
        'lbl_MA_4
        '
        Me.lbl_MA_4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_MA_4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_MA_4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_MA_4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_MA_4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_4.Height = 0.1875!
        Me.lbl_MA_4.HyperLink = Nothing
        Me.lbl_MA_4.Left = 4.625!
        Me.lbl_MA_4.Name = "lbl_MA_4"
        Me.lbl_MA_4.Style = "text-align: center; font-weight: bold; font-size: 9.75pt; "
        Me.lbl_MA_4.Text = "Week 3"
        Me.lbl_MA_4.Top = 0.8125!
        Me.lbl_MA_4.Width = 1.8125!
        '
        'lbl_MA_5
        '
        Me.lbl_MA_5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_MA_5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_MA_5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_MA_5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_MA_5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_5.Height = 0.1875!
        Me.lbl_MA_5.HyperLink = Nothing
        Me.lbl_MA_5.Left = 6.4375!
        Me.lbl_MA_5.Name = "lbl_MA_5"
        Me.lbl_MA_5.Style = "text-align: center; font-weight: bold; font-size: 9.75pt; "
        Me.lbl_MA_5.Text = "Week 4"
        Me.lbl_MA_5.Top = 0.8125!
        Me.lbl_MA_5.Width = 1.8125!
        '
        'lbl_MA_6
        '
        Me.lbl_MA_6.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_MA_6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_6.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_MA_6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_6.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_MA_6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_6.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_MA_6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_MA_6.Height = 0.1875!
        Me.lbl_MA_6.HyperLink = Nothing
        Me.lbl_MA_6.Left = 8.25!
        Me.lbl_MA_6.Name = "lbl_MA_6"
        Me.lbl_MA_6.Style = "text-align: center; font-weight: bold; font-size: 9.75pt; "
        Me.lbl_MA_6.Text = "Week 5"
        Me.lbl_MA_6.Top = 0.8125!
        Me.lbl_MA_6.Width = 1.8125!
        '
        'lbl_Date_1
        '
        Me.lbl_Date_1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_1.Height = 0.188!
        Me.lbl_Date_1.HyperLink = Nothing
        Me.lbl_Date_1.Left = 1.0!
        Me.lbl_Date_1.Name = "lbl_Date_1"
        Me.lbl_Date_1.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_1.Text = "1"
        Me.lbl_Date_1.Top = 1.0!
        Me.lbl_Date_1.Width = 0.3!
        '
        'lbl_Date_2
        '
        Me.lbl_Date_2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_2.Height = 0.188!
        Me.lbl_Date_2.HyperLink = Nothing
        Me.lbl_Date_2.Left = 1.3!
        Me.lbl_Date_2.Name = "lbl_Date_2"
        Me.lbl_Date_2.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_2.Text = "2"
        Me.lbl_Date_2.Top = 1.0!
        Me.lbl_Date_2.Width = 0.3!
        '
        'lbl_Date_3
        '
        Me.lbl_Date_3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_3.Height = 0.188!
        Me.lbl_Date_3.HyperLink = Nothing
        Me.lbl_Date_3.Left = 1.6!
        Me.lbl_Date_3.Name = "lbl_Date_3"
        Me.lbl_Date_3.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_3.Text = "3"
        Me.lbl_Date_3.Top = 1.0!
        Me.lbl_Date_3.Width = 0.3!
        '
        'lbl_Date_4
        '
        Me.lbl_Date_4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_4.Height = 0.188!
        Me.lbl_Date_4.HyperLink = Nothing
        Me.lbl_Date_4.Left = 1.9!
        Me.lbl_Date_4.Name = "lbl_Date_4"
        Me.lbl_Date_4.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_4.Text = "4"
        Me.lbl_Date_4.Top = 1.0!
        Me.lbl_Date_4.Width = 0.3!
        '
        'lbl_Tot_1
        '
        Me.lbl_Tot_1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Tot_1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Tot_1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Tot_1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Tot_1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_1.Height = 0.188!
        Me.lbl_Tot_1.HyperLink = Nothing
        Me.lbl_Tot_1.Left = 2.5!
        Me.lbl_Tot_1.Name = "lbl_Tot_1"
        Me.lbl_Tot_1.Style = "text-align: right; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Tot_1.Text = "Ttl"
        Me.lbl_Tot_1.Top = 1.1875!
        Me.lbl_Tot_1.Width = 0.313!
        '
        'lbl_Day_1
        '
        Me.lbl_Day_1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_1.Height = 0.188!
        Me.lbl_Day_1.HyperLink = Nothing
        Me.lbl_Day_1.Left = 1.0!
        Me.lbl_Day_1.Name = "lbl_Day_1"
        Me.lbl_Day_1.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_1.Text = "M"
        Me.lbl_Day_1.Top = 1.1875!
        Me.lbl_Day_1.Width = 0.3!
        '
        'lbl_Day_2
        '
        Me.lbl_Day_2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_2.Height = 0.188!
        Me.lbl_Day_2.HyperLink = Nothing
        Me.lbl_Day_2.Left = 1.3!
        Me.lbl_Day_2.Name = "lbl_Day_2"
        Me.lbl_Day_2.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_2.Text = "T"
        Me.lbl_Day_2.Top = 1.188!
        Me.lbl_Day_2.Width = 0.3!
        '
        'lbl_Day_3
        '
        Me.lbl_Day_3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_3.Height = 0.188!
        Me.lbl_Day_3.HyperLink = Nothing
        Me.lbl_Day_3.Left = 1.6!
        Me.lbl_Day_3.Name = "lbl_Day_3"
        Me.lbl_Day_3.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_3.Text = "W"
        Me.lbl_Day_3.Top = 1.188!
        Me.lbl_Day_3.Width = 0.3!
        '
        'lbl_Day_4
        '
        Me.lbl_Day_4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_4.Height = 0.188!
        Me.lbl_Day_4.HyperLink = Nothing
        Me.lbl_Day_4.Left = 1.9!
        Me.lbl_Day_4.Name = "lbl_Day_4"
        Me.lbl_Day_4.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_4.Text = "Th"
        Me.lbl_Day_4.Top = 1.188!
        Me.lbl_Day_4.Width = 0.3!
        '
        'lbl_Day_5
        '
        Me.lbl_Day_5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_5.Height = 0.188!
        Me.lbl_Day_5.HyperLink = Nothing
        Me.lbl_Day_5.Left = 2.1875!
        Me.lbl_Day_5.Name = "lbl_Day_5"
        Me.lbl_Day_5.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_5.Text = "F"
        Me.lbl_Day_5.Top = 1.1875!
        Me.lbl_Day_5.Width = 0.3!
        '
        'lbl_Date_5
        '
        Me.lbl_Date_5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_5.Height = 0.188!
        Me.lbl_Date_5.HyperLink = Nothing
        Me.lbl_Date_5.Left = 2.2!
        Me.lbl_Date_5.Name = "lbl_Date_5"
        Me.lbl_Date_5.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_5.Text = "5"
        Me.lbl_Date_5.Top = 1.0!
        Me.lbl_Date_5.Width = 0.3!
        '
        'lbl_Tot_0
        '
        Me.lbl_Tot_0.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Tot_0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_0.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Tot_0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_0.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Tot_0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_0.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Tot_0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_0.Height = 0.1875!
        Me.lbl_Tot_0.HyperLink = Nothing
        Me.lbl_Tot_0.Left = 10.0625!
        Me.lbl_Tot_0.Name = "lbl_Tot_0"
        Me.lbl_Tot_0.Style = "text-align: right; font-weight: bold; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Tot_0.Text = "Total"
        Me.lbl_Tot_0.Top = 0.8125!
        Me.lbl_Tot_0.Width = 0.375!
        '
        'lbl_Date_11
        '
        Me.lbl_Date_11.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_11.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_11.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_11.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_11.Height = 0.188!
        Me.lbl_Date_11.HyperLink = Nothing
        Me.lbl_Date_11.Left = 2.8125!
        Me.lbl_Date_11.Name = "lbl_Date_11"
        Me.lbl_Date_11.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_11.Text = "8"
        Me.lbl_Date_11.Top = 1.0!
        Me.lbl_Date_11.Width = 0.3!
        '
        'lbl_Date_12
        '
        Me.lbl_Date_12.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_12.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_12.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_12.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_12.Height = 0.188!
        Me.lbl_Date_12.HyperLink = Nothing
        Me.lbl_Date_12.Left = 3.113!
        Me.lbl_Date_12.Name = "lbl_Date_12"
        Me.lbl_Date_12.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_12.Text = "9"
        Me.lbl_Date_12.Top = 1.0!
        Me.lbl_Date_12.Width = 0.3!
        '
        'lbl_Date_13
        '
        Me.lbl_Date_13.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_13.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_13.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_13.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_13.Height = 0.188!
        Me.lbl_Date_13.HyperLink = Nothing
        Me.lbl_Date_13.Left = 3.413!
        Me.lbl_Date_13.Name = "lbl_Date_13"
        Me.lbl_Date_13.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_13.Text = "10"
        Me.lbl_Date_13.Top = 1.0!
        Me.lbl_Date_13.Width = 0.3!
        '
        'lbl_Date_14
        '
        Me.lbl_Date_14.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_14.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_14.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_14.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_14.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_14.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_14.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_14.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_14.Height = 0.188!
        Me.lbl_Date_14.HyperLink = Nothing
        Me.lbl_Date_14.Left = 3.713!
        Me.lbl_Date_14.Name = "lbl_Date_14"
        Me.lbl_Date_14.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_14.Text = "11"
        Me.lbl_Date_14.Top = 1.0!
        Me.lbl_Date_14.Width = 0.3!
        '
        'lbl_Tot_2
        '
        Me.lbl_Tot_2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Tot_2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Tot_2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Tot_2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Tot_2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_2.Height = 0.188!
        Me.lbl_Tot_2.HyperLink = Nothing
        Me.lbl_Tot_2.Left = 4.3125!
        Me.lbl_Tot_2.Name = "lbl_Tot_2"
        Me.lbl_Tot_2.Style = "text-align: right; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Tot_2.Text = "Ttl"
        Me.lbl_Tot_2.Top = 1.1875!
        Me.lbl_Tot_2.Width = 0.313!
        '
        'lbl_Day_11
        '
        Me.lbl_Day_11.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_11.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_11.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_11.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_11.Height = 0.188!
        Me.lbl_Day_11.HyperLink = Nothing
        Me.lbl_Day_11.Left = 2.8125!
        Me.lbl_Day_11.Name = "lbl_Day_11"
        Me.lbl_Day_11.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_11.Text = "M"
        Me.lbl_Day_11.Top = 1.1875!
        Me.lbl_Day_11.Width = 0.3!
        '
        'lbl_Day_12
        '
        Me.lbl_Day_12.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_12.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_12.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_12.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_12.Height = 0.188!
        Me.lbl_Day_12.HyperLink = Nothing
        Me.lbl_Day_12.Left = 3.113!
        Me.lbl_Day_12.Name = "lbl_Day_12"
        Me.lbl_Day_12.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_12.Text = "T"
        Me.lbl_Day_12.Top = 1.188!
        Me.lbl_Day_12.Width = 0.3!
        '
        'lbl_Day_13
        '
        Me.lbl_Day_13.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_13.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_13.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_13.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_13.Height = 0.188!
        Me.lbl_Day_13.HyperLink = Nothing
        Me.lbl_Day_13.Left = 3.413!
        Me.lbl_Day_13.Name = "lbl_Day_13"
        Me.lbl_Day_13.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_13.Text = "W"
        Me.lbl_Day_13.Top = 1.188!
        Me.lbl_Day_13.Width = 0.3!
        '
        'lbl_Day_14
        '
        Me.lbl_Day_14.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_14.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_14.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_14.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_14.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_14.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_14.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_14.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_14.Height = 0.188!
        Me.lbl_Day_14.HyperLink = Nothing
        Me.lbl_Day_14.Left = 3.713!
        Me.lbl_Day_14.Name = "lbl_Day_14"
        Me.lbl_Day_14.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_14.Text = "Th"
        Me.lbl_Day_14.Top = 1.188!
        Me.lbl_Day_14.Width = 0.3!
        '
        'lbl_Day_15
        '
        Me.lbl_Day_15.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_15.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_15.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_15.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_15.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_15.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_15.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_15.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_15.Height = 0.188!
        Me.lbl_Day_15.HyperLink = Nothing
        Me.lbl_Day_15.Left = 4.013!
        Me.lbl_Day_15.Name = "lbl_Day_15"
        Me.lbl_Day_15.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_15.Text = "F"
        Me.lbl_Day_15.Top = 1.188!
        Me.lbl_Day_15.Width = 0.3!
        '
        'lbl_Date_15
        '
        Me.lbl_Date_15.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_15.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_15.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_15.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_15.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_15.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_15.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_15.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_15.Height = 0.188!
        Me.lbl_Date_15.HyperLink = Nothing
        Me.lbl_Date_15.Left = 4.013!
        Me.lbl_Date_15.Name = "lbl_Date_15"
        Me.lbl_Date_15.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_15.Text = "12"
        Me.lbl_Date_15.Top = 1.0!
        Me.lbl_Date_15.Width = 0.3!
        '
        'lbl_Date_21
        '
        Me.lbl_Date_21.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_21.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_21.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_21.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_21.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_21.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_21.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_21.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_21.Height = 0.188!
        Me.lbl_Date_21.HyperLink = Nothing
        Me.lbl_Date_21.Left = 4.625!
        Me.lbl_Date_21.Name = "lbl_Date_21"
        Me.lbl_Date_21.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_21.Text = "15"
        Me.lbl_Date_21.Top = 1.0!
        Me.lbl_Date_21.Width = 0.3!
        '
        'lbl_Date_22
        '
        Me.lbl_Date_22.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_22.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_22.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_22.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_22.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_22.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_22.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_22.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_22.Height = 0.188!
        Me.lbl_Date_22.HyperLink = Nothing
        Me.lbl_Date_22.Left = 4.925!
        Me.lbl_Date_22.Name = "lbl_Date_22"
        Me.lbl_Date_22.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_22.Text = "16"
        Me.lbl_Date_22.Top = 1.0!
        Me.lbl_Date_22.Width = 0.3!
        '
        'lbl_Date_23
        '
        Me.lbl_Date_23.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_23.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_23.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_23.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_23.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_23.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_23.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_23.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_23.Height = 0.188!
        Me.lbl_Date_23.HyperLink = Nothing
        Me.lbl_Date_23.Left = 5.225!
        Me.lbl_Date_23.Name = "lbl_Date_23"
        Me.lbl_Date_23.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_23.Text = "17"
        Me.lbl_Date_23.Top = 1.0!
        Me.lbl_Date_23.Width = 0.3!
        '
        'lbl_Date_24
        '
        Me.lbl_Date_24.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_24.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_24.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_24.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_24.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_24.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_24.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_24.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_24.Height = 0.188!
        Me.lbl_Date_24.HyperLink = Nothing
        Me.lbl_Date_24.Left = 5.525!
        Me.lbl_Date_24.Name = "lbl_Date_24"
        Me.lbl_Date_24.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_24.Text = "18"
        Me.lbl_Date_24.Top = 1.0!
        Me.lbl_Date_24.Width = 0.3!
        '
        'lbl_Tot_3
        '
        Me.lbl_Tot_3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Tot_3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Tot_3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Tot_3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Tot_3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_3.Height = 0.188!
        Me.lbl_Tot_3.HyperLink = Nothing
        Me.lbl_Tot_3.Left = 6.125!
        Me.lbl_Tot_3.Name = "lbl_Tot_3"
        Me.lbl_Tot_3.Style = "text-align: right; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Tot_3.Text = "Ttl"
        Me.lbl_Tot_3.Top = 1.1875!
        Me.lbl_Tot_3.Width = 0.313!
        '
        'lbl_Day_21
        '
        Me.lbl_Day_21.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_21.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_21.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_21.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_21.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_21.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_21.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_21.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_21.Height = 0.188!
        Me.lbl_Day_21.HyperLink = Nothing
        Me.lbl_Day_21.Left = 4.625!
        Me.lbl_Day_21.Name = "lbl_Day_21"
        Me.lbl_Day_21.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_21.Text = "M"
        Me.lbl_Day_21.Top = 1.1875!
        Me.lbl_Day_21.Width = 0.3!
        '
        'lbl_Day_22
        '
        Me.lbl_Day_22.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_22.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_22.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_22.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_22.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_22.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_22.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_22.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_22.Height = 0.188!
        Me.lbl_Day_22.HyperLink = Nothing
        Me.lbl_Day_22.Left = 4.925!
        Me.lbl_Day_22.Name = "lbl_Day_22"
        Me.lbl_Day_22.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_22.Text = "T"
        Me.lbl_Day_22.Top = 1.188!
        Me.lbl_Day_22.Width = 0.3!
        '
        'lbl_Day_23
        '
        Me.lbl_Day_23.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_23.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_23.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_23.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_23.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_23.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_23.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_23.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_23.Height = 0.188!
        Me.lbl_Day_23.HyperLink = Nothing
        Me.lbl_Day_23.Left = 5.225!
        Me.lbl_Day_23.Name = "lbl_Day_23"
        Me.lbl_Day_23.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_23.Text = "W"
        Me.lbl_Day_23.Top = 1.188!
        Me.lbl_Day_23.Width = 0.3!
        '
        'lbl_Day_24
        '
        Me.lbl_Day_24.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_24.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_24.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_24.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_24.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_24.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_24.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_24.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_24.Height = 0.188!
        Me.lbl_Day_24.HyperLink = Nothing
        Me.lbl_Day_24.Left = 5.525!
        Me.lbl_Day_24.Name = "lbl_Day_24"
        Me.lbl_Day_24.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_24.Text = "Th"
        Me.lbl_Day_24.Top = 1.188!
        Me.lbl_Day_24.Width = 0.3!
        '
        'lbl_Day_25
        '
        Me.lbl_Day_25.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_25.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_25.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_25.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_25.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_25.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_25.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_25.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_25.Height = 0.188!
        Me.lbl_Day_25.HyperLink = Nothing
        Me.lbl_Day_25.Left = 5.825!
        Me.lbl_Day_25.Name = "lbl_Day_25"
        Me.lbl_Day_25.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_25.Text = "F"
        Me.lbl_Day_25.Top = 1.188!
        Me.lbl_Day_25.Width = 0.3!
        '
        'lbl_Date_25
        '
        Me.lbl_Date_25.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_25.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_25.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_25.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_25.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_25.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_25.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_25.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_25.Height = 0.188!
        Me.lbl_Date_25.HyperLink = Nothing
        Me.lbl_Date_25.Left = 5.825!
        Me.lbl_Date_25.Name = "lbl_Date_25"
        Me.lbl_Date_25.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_25.Text = "19"
        Me.lbl_Date_25.Top = 1.0!
        Me.lbl_Date_25.Width = 0.3!
        '
        'lbl_Date_31
        '
        Me.lbl_Date_31.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_31.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_31.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_31.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_31.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_31.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_31.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_31.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_31.Height = 0.188!
        Me.lbl_Date_31.HyperLink = Nothing
        Me.lbl_Date_31.Left = 6.4375!
        Me.lbl_Date_31.Name = "lbl_Date_31"
        Me.lbl_Date_31.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_31.Text = "22"
        Me.lbl_Date_31.Top = 1.0!
        Me.lbl_Date_31.Width = 0.3!
        '
        'lbl_Date_32
        '
        Me.lbl_Date_32.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_32.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_32.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_32.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_32.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_32.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_32.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_32.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_32.Height = 0.188!
        Me.lbl_Date_32.HyperLink = Nothing
        Me.lbl_Date_32.Left = 6.738!
        Me.lbl_Date_32.Name = "lbl_Date_32"
        Me.lbl_Date_32.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_32.Text = "23"
        Me.lbl_Date_32.Top = 1.0!
        Me.lbl_Date_32.Width = 0.3!
        '
        'lbl_Date_33
        '
        Me.lbl_Date_33.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_33.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_33.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_33.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_33.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_33.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_33.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_33.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_33.Height = 0.188!
        Me.lbl_Date_33.HyperLink = Nothing
        Me.lbl_Date_33.Left = 7.038!
        Me.lbl_Date_33.Name = "lbl_Date_33"
        Me.lbl_Date_33.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_33.Text = "24"
        Me.lbl_Date_33.Top = 1.0!
        Me.lbl_Date_33.Width = 0.3!
        '
        'lbl_Date_34
        '
        Me.lbl_Date_34.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_34.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_34.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_34.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_34.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_34.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_34.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_34.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_34.Height = 0.188!
        Me.lbl_Date_34.HyperLink = Nothing
        Me.lbl_Date_34.Left = 7.338!
        Me.lbl_Date_34.Name = "lbl_Date_34"
        Me.lbl_Date_34.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_34.Text = "25"
        Me.lbl_Date_34.Top = 1.0!
        Me.lbl_Date_34.Width = 0.3!
        '
        'lbl_Tot_4
        '
        Me.lbl_Tot_4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Tot_4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Tot_4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Tot_4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Tot_4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_4.Height = 0.188!
        Me.lbl_Tot_4.HyperLink = Nothing
        Me.lbl_Tot_4.Left = 7.9375!
        Me.lbl_Tot_4.Name = "lbl_Tot_4"
        Me.lbl_Tot_4.Style = "text-align: right; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Tot_4.Text = "Ttl"
        Me.lbl_Tot_4.Top = 1.1875!
        Me.lbl_Tot_4.Width = 0.313!
        '
        'lbl_Day_31
        '
        Me.lbl_Day_31.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_31.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_31.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_31.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_31.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_31.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_31.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_31.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_31.Height = 0.188!
        Me.lbl_Day_31.HyperLink = Nothing
        Me.lbl_Day_31.Left = 6.4375!
        Me.lbl_Day_31.Name = "lbl_Day_31"
        Me.lbl_Day_31.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_31.Text = "M"
        Me.lbl_Day_31.Top = 1.1875!
        Me.lbl_Day_31.Width = 0.3!
        '
        'lbl_Day_32
        '
        Me.lbl_Day_32.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_32.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_32.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_32.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_32.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_32.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_32.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_32.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_32.Height = 0.188!
        Me.lbl_Day_32.HyperLink = Nothing
        Me.lbl_Day_32.Left = 6.738!
        Me.lbl_Day_32.Name = "lbl_Day_32"
        Me.lbl_Day_32.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_32.Text = "T"
        Me.lbl_Day_32.Top = 1.188!
        Me.lbl_Day_32.Width = 0.3!
        '
        'lbl_Day_33
        '
        Me.lbl_Day_33.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_33.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_33.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_33.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_33.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_33.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_33.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_33.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_33.Height = 0.188!
        Me.lbl_Day_33.HyperLink = Nothing
        Me.lbl_Day_33.Left = 7.038!
        Me.lbl_Day_33.Name = "lbl_Day_33"
        Me.lbl_Day_33.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_33.Text = "W"
        Me.lbl_Day_33.Top = 1.188!
        Me.lbl_Day_33.Width = 0.3!
        '
        'lbl_Day_34
        '
        Me.lbl_Day_34.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_34.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_34.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_34.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_34.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_34.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_34.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_34.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_34.Height = 0.188!
        Me.lbl_Day_34.HyperLink = Nothing
        Me.lbl_Day_34.Left = 7.338!
        Me.lbl_Day_34.Name = "lbl_Day_34"
        Me.lbl_Day_34.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_34.Text = "Th"
        Me.lbl_Day_34.Top = 1.188!
        Me.lbl_Day_34.Width = 0.3!
        '
        'lbl_Day_35
        '
        Me.lbl_Day_35.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_35.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_35.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_35.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_35.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_35.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_35.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_35.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_35.Height = 0.188!
        Me.lbl_Day_35.HyperLink = Nothing
        Me.lbl_Day_35.Left = 7.638!
        Me.lbl_Day_35.Name = "lbl_Day_35"
        Me.lbl_Day_35.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_35.Text = "F"
        Me.lbl_Day_35.Top = 1.188!
        Me.lbl_Day_35.Width = 0.3!
        '
        'lbl_Date_35
        '
        Me.lbl_Date_35.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_35.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_35.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_35.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_35.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_35.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_35.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_35.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_35.Height = 0.188!
        Me.lbl_Date_35.HyperLink = Nothing
        Me.lbl_Date_35.Left = 7.638!
        Me.lbl_Date_35.Name = "lbl_Date_35"
        Me.lbl_Date_35.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_35.Text = "26"
        Me.lbl_Date_35.Top = 1.0!
        Me.lbl_Date_35.Width = 0.3!
        '
        'lbl_Date_41
        '
        Me.lbl_Date_41.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_41.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_41.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_41.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_41.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_41.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_41.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_41.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_41.Height = 0.188!
        Me.lbl_Date_41.HyperLink = Nothing
        Me.lbl_Date_41.Left = 8.25!
        Me.lbl_Date_41.Name = "lbl_Date_41"
        Me.lbl_Date_41.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_41.Text = "29"
        Me.lbl_Date_41.Top = 1.0!
        Me.lbl_Date_41.Width = 0.3!
        '
        'lbl_Date_42
        '
        Me.lbl_Date_42.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_42.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_42.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_42.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_42.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_42.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_42.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_42.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_42.Height = 0.188!
        Me.lbl_Date_42.HyperLink = Nothing
        Me.lbl_Date_42.Left = 8.5625!
        Me.lbl_Date_42.Name = "lbl_Date_42"
        Me.lbl_Date_42.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_42.Text = "30"
        Me.lbl_Date_42.Top = 1.0!
        Me.lbl_Date_42.Width = 0.3!
        '
        'lbl_Date_43
        '
        Me.lbl_Date_43.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_43.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_43.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_43.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_43.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_43.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_43.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_43.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_43.Height = 0.188!
        Me.lbl_Date_43.HyperLink = Nothing
        Me.lbl_Date_43.Left = 8.875!
        Me.lbl_Date_43.Name = "lbl_Date_43"
        Me.lbl_Date_43.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_43.Text = "31"
        Me.lbl_Date_43.Top = 1.0!
        Me.lbl_Date_43.Width = 0.3!
        '
        'lbl_Date_44
        '
        Me.lbl_Date_44.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_44.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_44.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_44.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_44.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_44.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_44.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_44.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_44.Height = 0.188!
        Me.lbl_Date_44.HyperLink = Nothing
        Me.lbl_Date_44.Left = 9.125!
        Me.lbl_Date_44.Name = "lbl_Date_44"
        Me.lbl_Date_44.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_44.Text = ""
        Me.lbl_Date_44.Top = 1.0!
        Me.lbl_Date_44.Width = 0.3!
        '
        'lbl_Tot_5
        '
        Me.lbl_Tot_5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Tot_5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Tot_5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Tot_5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Tot_5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Tot_5.Height = 0.188!
        Me.lbl_Tot_5.HyperLink = Nothing
        Me.lbl_Tot_5.Left = 9.75!
        Me.lbl_Tot_5.Name = "lbl_Tot_5"
        Me.lbl_Tot_5.Style = "text-align: right; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Tot_5.Text = "Ttl"
        Me.lbl_Tot_5.Top = 1.1875!
        Me.lbl_Tot_5.Width = 0.313!
        '
        'lbl_Day_41
        '
        Me.lbl_Day_41.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_41.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_41.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_41.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_41.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_41.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_41.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_41.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_41.Height = 0.188!
        Me.lbl_Day_41.HyperLink = Nothing
        Me.lbl_Day_41.Left = 8.25!
        Me.lbl_Day_41.Name = "lbl_Day_41"
        Me.lbl_Day_41.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_41.Text = "M"
        Me.lbl_Day_41.Top = 1.1875!
        Me.lbl_Day_41.Width = 0.3!
        '
        'lbl_Day_42
        '
        Me.lbl_Day_42.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_42.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_42.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_42.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_42.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_42.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_42.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_42.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_42.Height = 0.188!
        Me.lbl_Day_42.HyperLink = Nothing
        Me.lbl_Day_42.Left = 8.5625!
        Me.lbl_Day_42.Name = "lbl_Day_42"
        Me.lbl_Day_42.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_42.Text = "T"
        Me.lbl_Day_42.Top = 1.1875!
        Me.lbl_Day_42.Width = 0.3!
        '
        'lbl_Day_43
        '
        Me.lbl_Day_43.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_43.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_43.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_43.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_43.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_43.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_43.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_43.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_43.Height = 0.188!
        Me.lbl_Day_43.HyperLink = Nothing
        Me.lbl_Day_43.Left = 8.875!
        Me.lbl_Day_43.Name = "lbl_Day_43"
        Me.lbl_Day_43.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_43.Text = "W"
        Me.lbl_Day_43.Top = 1.1875!
        Me.lbl_Day_43.Width = 0.3!
        '
        'lbl_Day_44
        '
        Me.lbl_Day_44.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_44.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_44.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_44.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_44.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_44.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_44.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_44.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_44.Height = 0.188!
        Me.lbl_Day_44.HyperLink = Nothing
        Me.lbl_Day_44.Left = 9.125!
        Me.lbl_Day_44.Name = "lbl_Day_44"
        Me.lbl_Day_44.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_44.Text = "Th"
        Me.lbl_Day_44.Top = 1.1875!
        Me.lbl_Day_44.Width = 0.3!
        '
        'lbl_Day_45
        '
        Me.lbl_Day_45.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Day_45.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_45.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Day_45.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_45.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Day_45.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_45.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Day_45.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Day_45.Height = 0.188!
        Me.lbl_Day_45.HyperLink = Nothing
        Me.lbl_Day_45.Left = 9.4375!
        Me.lbl_Day_45.Name = "lbl_Day_45"
        Me.lbl_Day_45.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Day_45.Text = "F"
        Me.lbl_Day_45.Top = 1.1875!
        Me.lbl_Day_45.Width = 0.3!
        '
        'lbl_Date_45
        '
        Me.lbl_Date_45.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date_45.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_45.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date_45.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_45.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date_45.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_45.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date_45.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date_45.Height = 0.188!
        Me.lbl_Date_45.HyperLink = Nothing
        Me.lbl_Date_45.Left = 9.4375!
        Me.lbl_Date_45.Name = "lbl_Date_45"
        Me.lbl_Date_45.Style = "text-align: center; font-size: 9.75pt; vertical-align: middle; "
        Me.lbl_Date_45.Text = ""
        Me.lbl_Date_45.Top = 1.0!
        Me.lbl_Date_45.Width = 0.3!
        '
        'Line1
        '
        Me.Line1.Border.BottomColor = System.Drawing.Color.Black
        Me.Line1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.LeftColor = System.Drawing.Color.Black
        Me.Line1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.RightColor = System.Drawing.Color.Black
        Me.Line1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Border.TopColor = System.Drawing.Color.Black
        Me.Line1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line1.Height = 0.5625!
        Me.Line1.Left = 2.8125!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.8125!
        Me.Line1.Width = 0.0!
        Me.Line1.X1 = 2.8125!
        Me.Line1.X2 = 2.8125!
        Me.Line1.Y1 = 0.8125!
        Me.Line1.Y2 = 1.375!
        '
        'Line2
        '
        Me.Line2.Border.BottomColor = System.Drawing.Color.Black
        Me.Line2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.LeftColor = System.Drawing.Color.Black
        Me.Line2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.RightColor = System.Drawing.Color.Black
        Me.Line2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line2.Border.TopColor = System.Drawing.Color.Black
        Me.Line2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line2.Height = 0.5625!
        Me.Line2.Left = 4.625!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.8125!
        Me.Line2.Width = 0.0!
        Me.Line2.X1 = 4.625!
        Me.Line2.X2 = 4.625!
        Me.Line2.Y1 = 0.8125!
        Me.Line2.Y2 = 1.375!
        '
        'Line3
        '
        Me.Line3.Border.BottomColor = System.Drawing.Color.Black
        Me.Line3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line3.Border.LeftColor = System.Drawing.Color.Black
        Me.Line3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line3.Border.RightColor = System.Drawing.Color.Black
        Me.Line3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line3.Border.TopColor = System.Drawing.Color.Black
        Me.Line3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line3.Height = 0.5625!
        Me.Line3.Left = 6.4375!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 0.8125!
        Me.Line3.Width = 0.0!
        Me.Line3.X1 = 6.4375!
        Me.Line3.X2 = 6.4375!
        Me.Line3.Y1 = 0.8125!
        Me.Line3.Y2 = 1.375!
        '
        'Line4
        '
        Me.Line4.Border.BottomColor = System.Drawing.Color.Black
        Me.Line4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line4.Border.LeftColor = System.Drawing.Color.Black
        Me.Line4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line4.Border.RightColor = System.Drawing.Color.Black
        Me.Line4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line4.Border.TopColor = System.Drawing.Color.Black
        Me.Line4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line4.Height = 0.5625!
        Me.Line4.Left = 8.25!
        Me.Line4.LineWeight = 1.0!
        Me.Line4.Name = "Line4"
        Me.Line4.Top = 0.8125!
        Me.Line4.Width = 0.0!
        Me.Line4.X1 = 8.25!
        Me.Line4.X2 = 8.25!
        Me.Line4.Y1 = 0.8125!
        Me.Line4.Y2 = 1.375!
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_RowHdr, Me.txt_01, Me.txt_02, Me.txt_03, Me.txt_04, Me.txt_05, Me.txt_T0, Me.txt_11, Me.txt_12, Me.txt_13, Me.txt_14, Me.txt_15, Me.txt_T1, Me.txt_21, Me.txt_22, Me.txt_23, Me.txt_24, Me.txt_25, Me.txt_T2, Me.txt_31, Me.txt_32, Me.txt_33, Me.txt_34, Me.txt_35, Me.txt_T3, Me.txt_41, Me.txt_42, Me.txt_43, Me.txt_44, Me.txt_45, Me.txt_T4, Me.txt_TT, Me.Line6, Me.Line7, Me.Line8, Me.Line9, Me.Line10})
        Me.Detail1.Height = 0.2499998!
        Me.Detail1.Name = "Detail1"
        '
        'txt_RowHdr
        '
        Me.txt_RowHdr.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_RowHdr.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_RowHdr.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_RowHdr.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_RowHdr.Border.RightColor = System.Drawing.Color.Black
        Me.txt_RowHdr.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_RowHdr.Border.TopColor = System.Drawing.Color.Black
        Me.txt_RowHdr.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_RowHdr.CanGrow = False
        Me.txt_RowHdr.Height = 0.1875!
        Me.txt_RowHdr.Left = 0.0!
        Me.txt_RowHdr.MultiLine = False
        Me.txt_RowHdr.Name = "txt_RowHdr"
        Me.txt_RowHdr.Style = "vertical-align: middle; "
        Me.txt_RowHdr.Text = "Clinic Visits"
        Me.txt_RowHdr.Top = 0.0!
        Me.txt_RowHdr.Width = 1.0!
        '
        'txt_01
        '
        Me.txt_01.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_01.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_01.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_01.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_01.Border.RightColor = System.Drawing.Color.Black
        Me.txt_01.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_01.Border.TopColor = System.Drawing.Color.Black
        Me.txt_01.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_01.CanGrow = False
        Me.txt_01.Height = 0.188!
        Me.txt_01.Left = 1.0!
        Me.txt_01.MultiLine = False
        Me.txt_01.Name = "txt_01"
        Me.txt_01.Style = "text-align: center; vertical-align: middle; "
        Me.txt_01.Text = "0"
        Me.txt_01.Top = 0.0!
        Me.txt_01.Width = 0.3!
        '
        'txt_02
        '
        Me.txt_02.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_02.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_02.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_02.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_02.Border.RightColor = System.Drawing.Color.Black
        Me.txt_02.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_02.Border.TopColor = System.Drawing.Color.Black
        Me.txt_02.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_02.CanGrow = False
        Me.txt_02.Height = 0.188!
        Me.txt_02.Left = 1.3!
        Me.txt_02.MultiLine = False
        Me.txt_02.Name = "txt_02"
        Me.txt_02.Style = "text-align: center; vertical-align: middle; "
        Me.txt_02.Text = "0"
        Me.txt_02.Top = 0.0!
        Me.txt_02.Width = 0.3!
        '
        'txt_03
        '
        Me.txt_03.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_03.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_03.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_03.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_03.Border.RightColor = System.Drawing.Color.Black
        Me.txt_03.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_03.Border.TopColor = System.Drawing.Color.Black
        Me.txt_03.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_03.CanGrow = False
        Me.txt_03.Height = 0.188!
        Me.txt_03.Left = 1.6!
        Me.txt_03.MultiLine = False
        Me.txt_03.Name = "txt_03"
        Me.txt_03.Style = "text-align: center; vertical-align: middle; "
        Me.txt_03.Text = "0"
        Me.txt_03.Top = 0.0!
        Me.txt_03.Width = 0.3!
        '
        'txt_04
        '
        Me.txt_04.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_04.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_04.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_04.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_04.Border.RightColor = System.Drawing.Color.Black
        Me.txt_04.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_04.Border.TopColor = System.Drawing.Color.Black
        Me.txt_04.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_04.CanGrow = False
        Me.txt_04.Height = 0.188!
        Me.txt_04.Left = 1.9!
        Me.txt_04.MultiLine = False
        Me.txt_04.Name = "txt_04"
        Me.txt_04.Style = "text-align: center; vertical-align: middle; "
        Me.txt_04.Text = "0"
        Me.txt_04.Top = 0.0!
        Me.txt_04.Width = 0.3!
        '
        'txt_05
        '
        Me.txt_05.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_05.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_05.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05.Border.RightColor = System.Drawing.Color.Black
        Me.txt_05.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05.Border.TopColor = System.Drawing.Color.Black
        Me.txt_05.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_05.CanGrow = False
        Me.txt_05.Height = 0.188!
        Me.txt_05.Left = 2.2!
        Me.txt_05.MultiLine = False
        Me.txt_05.Name = "txt_05"
        Me.txt_05.Style = "text-align: center; vertical-align: middle; "
        Me.txt_05.Text = "0"
        Me.txt_05.Top = 0.0!
        Me.txt_05.Width = 0.3!
        '
        'txt_T0
        '
        Me.txt_T0.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_T0.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T0.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_T0.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T0.Border.RightColor = System.Drawing.Color.Black
        Me.txt_T0.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T0.Border.TopColor = System.Drawing.Color.Black
        Me.txt_T0.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T0.CanGrow = False
        Me.txt_T0.Height = 0.188!
        Me.txt_T0.Left = 2.513!
        Me.txt_T0.MultiLine = False
        Me.txt_T0.Name = "txt_T0"
        Me.txt_T0.Style = "text-align: right; vertical-align: middle; "
        Me.txt_T0.Text = "0"
        Me.txt_T0.Top = 0.0!
        Me.txt_T0.Width = 0.313!
        '
        'txt_11
        '
        Me.txt_11.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_11.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_11.Border.RightColor = System.Drawing.Color.Black
        Me.txt_11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_11.Border.TopColor = System.Drawing.Color.Black
        Me.txt_11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_11.CanGrow = False
        Me.txt_11.Height = 0.188!
        Me.txt_11.Left = 2.8125!
        Me.txt_11.MultiLine = False
        Me.txt_11.Name = "txt_11"
        Me.txt_11.Style = "text-align: center; vertical-align: middle; "
        Me.txt_11.Text = "0"
        Me.txt_11.Top = 0.0!
        Me.txt_11.Width = 0.3!
        '
        'txt_12
        '
        Me.txt_12.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_12.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_12.Border.RightColor = System.Drawing.Color.Black
        Me.txt_12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_12.Border.TopColor = System.Drawing.Color.Black
        Me.txt_12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_12.CanGrow = False
        Me.txt_12.Height = 0.188!
        Me.txt_12.Left = 3.125!
        Me.txt_12.MultiLine = False
        Me.txt_12.Name = "txt_12"
        Me.txt_12.Style = "text-align: center; vertical-align: middle; "
        Me.txt_12.Text = "0"
        Me.txt_12.Top = 0.0!
        Me.txt_12.Width = 0.3!
        '
        'txt_13
        '
        Me.txt_13.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_13.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_13.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_13.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_13.Border.RightColor = System.Drawing.Color.Black
        Me.txt_13.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_13.Border.TopColor = System.Drawing.Color.Black
        Me.txt_13.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_13.CanGrow = False
        Me.txt_13.Height = 0.188!
        Me.txt_13.Left = 3.4375!
        Me.txt_13.MultiLine = False
        Me.txt_13.Name = "txt_13"
        Me.txt_13.Style = "text-align: center; vertical-align: middle; "
        Me.txt_13.Text = "0"
        Me.txt_13.Top = 0.0!
        Me.txt_13.Width = 0.3!
        '
        'txt_14
        '
        Me.txt_14.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_14.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_14.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_14.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_14.Border.RightColor = System.Drawing.Color.Black
        Me.txt_14.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_14.Border.TopColor = System.Drawing.Color.Black
        Me.txt_14.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_14.CanGrow = False
        Me.txt_14.Height = 0.188!
        Me.txt_14.Left = 3.713!
        Me.txt_14.MultiLine = False
        Me.txt_14.Name = "txt_14"
        Me.txt_14.Style = "text-align: center; vertical-align: middle; "
        Me.txt_14.Text = "0"
        Me.txt_14.Top = 0.0!
        Me.txt_14.Width = 0.3!
        '
        'txt_15
        '
        Me.txt_15.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_15.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_15.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_15.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_15.Border.RightColor = System.Drawing.Color.Black
        Me.txt_15.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_15.Border.TopColor = System.Drawing.Color.Black
        Me.txt_15.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_15.CanGrow = False
        Me.txt_15.Height = 0.188!
        Me.txt_15.Left = 4.013!
        Me.txt_15.MultiLine = False
        Me.txt_15.Name = "txt_15"
        Me.txt_15.Style = "text-align: center; vertical-align: middle; "
        Me.txt_15.Text = "0"
        Me.txt_15.Top = 0.0!
        Me.txt_15.Width = 0.3!
        '
        'txt_T1
        '
        Me.txt_T1.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_T1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T1.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_T1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T1.Border.RightColor = System.Drawing.Color.Black
        Me.txt_T1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T1.Border.TopColor = System.Drawing.Color.Black
        Me.txt_T1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T1.CanGrow = False
        Me.txt_T1.Height = 0.188!
        Me.txt_T1.Left = 4.313!
        Me.txt_T1.MultiLine = False
        Me.txt_T1.Name = "txt_T1"
        Me.txt_T1.Style = "text-align: right; vertical-align: middle; "
        Me.txt_T1.Text = "0"
        Me.txt_T1.Top = 0.0!
        Me.txt_T1.Width = 0.313!
        '
        'txt_21
        '
        Me.txt_21.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_21.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_21.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_21.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_21.Border.RightColor = System.Drawing.Color.Black
        Me.txt_21.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_21.Border.TopColor = System.Drawing.Color.Black
        Me.txt_21.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_21.CanGrow = False
        Me.txt_21.Height = 0.188!
        Me.txt_21.Left = 4.625!
        Me.txt_21.MultiLine = False
        Me.txt_21.Name = "txt_21"
        Me.txt_21.Style = "text-align: center; vertical-align: middle; "
        Me.txt_21.Text = "0"
        Me.txt_21.Top = 0.0!
        Me.txt_21.Width = 0.3!
        '
        'txt_22
        '
        Me.txt_22.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_22.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_22.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_22.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_22.Border.RightColor = System.Drawing.Color.Black
        Me.txt_22.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_22.Border.TopColor = System.Drawing.Color.Black
        Me.txt_22.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_22.CanGrow = False
        Me.txt_22.Height = 0.188!
        Me.txt_22.Left = 4.9375!
        Me.txt_22.MultiLine = False
        Me.txt_22.Name = "txt_22"
        Me.txt_22.Style = "text-align: center; vertical-align: middle; "
        Me.txt_22.Text = "0"
        Me.txt_22.Top = 0.0!
        Me.txt_22.Width = 0.3!
        '
        'txt_23
        '
        Me.txt_23.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_23.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_23.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_23.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_23.Border.RightColor = System.Drawing.Color.Black
        Me.txt_23.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_23.Border.TopColor = System.Drawing.Color.Black
        Me.txt_23.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_23.CanGrow = False
        Me.txt_23.Height = 0.188!
        Me.txt_23.Left = 5.225!
        Me.txt_23.MultiLine = False
        Me.txt_23.Name = "txt_23"
        Me.txt_23.Style = "text-align: center; vertical-align: middle; "
        Me.txt_23.Text = "0"
        Me.txt_23.Top = 0.0!
        Me.txt_23.Width = 0.3!
        '
        'txt_24
        '
        Me.txt_24.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_24.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_24.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_24.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_24.Border.RightColor = System.Drawing.Color.Black
        Me.txt_24.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_24.Border.TopColor = System.Drawing.Color.Black
        Me.txt_24.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_24.CanGrow = False
        Me.txt_24.Height = 0.188!
        Me.txt_24.Left = 5.525!
        Me.txt_24.MultiLine = False
        Me.txt_24.Name = "txt_24"
        Me.txt_24.Style = "text-align: center; vertical-align: middle; "
        Me.txt_24.Text = "0"
        Me.txt_24.Top = 0.0!
        Me.txt_24.Width = 0.3!
        '
        'txt_25
        '
        Me.txt_25.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_25.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_25.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25.Border.RightColor = System.Drawing.Color.Black
        Me.txt_25.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25.Border.TopColor = System.Drawing.Color.Black
        Me.txt_25.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_25.CanGrow = False
        Me.txt_25.Height = 0.188!
        Me.txt_25.Left = 5.825!
        Me.txt_25.MultiLine = False
        Me.txt_25.Name = "txt_25"
        Me.txt_25.Style = "text-align: center; vertical-align: middle; "
        Me.txt_25.Text = "0"
        Me.txt_25.Top = 0.0!
        Me.txt_25.Width = 0.3!
        '
        'txt_T2
        '
        Me.txt_T2.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_T2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T2.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_T2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T2.Border.RightColor = System.Drawing.Color.Black
        Me.txt_T2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T2.Border.TopColor = System.Drawing.Color.Black
        Me.txt_T2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T2.CanGrow = False
        Me.txt_T2.Height = 0.188!
        Me.txt_T2.Left = 6.125!
        Me.txt_T2.MultiLine = False
        Me.txt_T2.Name = "txt_T2"
        Me.txt_T2.Style = "text-align: right; vertical-align: middle; "
        Me.txt_T2.Text = "0"
        Me.txt_T2.Top = 0.0!
        Me.txt_T2.Width = 0.313!
        '
        'txt_31
        '
        Me.txt_31.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_31.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_31.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_31.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_31.Border.RightColor = System.Drawing.Color.Black
        Me.txt_31.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_31.Border.TopColor = System.Drawing.Color.Black
        Me.txt_31.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_31.CanGrow = False
        Me.txt_31.Height = 0.188!
        Me.txt_31.Left = 6.438!
        Me.txt_31.MultiLine = False
        Me.txt_31.Name = "txt_31"
        Me.txt_31.Style = "text-align: center; vertical-align: middle; "
        Me.txt_31.Text = "0"
        Me.txt_31.Top = 0.0!
        Me.txt_31.Width = 0.3!
        '
        'txt_32
        '
        Me.txt_32.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_32.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_32.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_32.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_32.Border.RightColor = System.Drawing.Color.Black
        Me.txt_32.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_32.Border.TopColor = System.Drawing.Color.Black
        Me.txt_32.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_32.CanGrow = False
        Me.txt_32.Height = 0.188!
        Me.txt_32.Left = 6.738!
        Me.txt_32.MultiLine = False
        Me.txt_32.Name = "txt_32"
        Me.txt_32.Style = "text-align: center; vertical-align: middle; "
        Me.txt_32.Text = "0"
        Me.txt_32.Top = 0.0!
        Me.txt_32.Width = 0.3!
        '
        'txt_33
        '
        Me.txt_33.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_33.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_33.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_33.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_33.Border.RightColor = System.Drawing.Color.Black
        Me.txt_33.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_33.Border.TopColor = System.Drawing.Color.Black
        Me.txt_33.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_33.CanGrow = False
        Me.txt_33.Height = 0.188!
        Me.txt_33.Left = 7.038!
        Me.txt_33.MultiLine = False
        Me.txt_33.Name = "txt_33"
        Me.txt_33.Style = "text-align: center; vertical-align: middle; "
        Me.txt_33.Text = "0"
        Me.txt_33.Top = 0.0!
        Me.txt_33.Width = 0.3!
        '
        'txt_34
        '
        Me.txt_34.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_34.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_34.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_34.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_34.Border.RightColor = System.Drawing.Color.Black
        Me.txt_34.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_34.Border.TopColor = System.Drawing.Color.Black
        Me.txt_34.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_34.CanGrow = False
        Me.txt_34.Height = 0.188!
        Me.txt_34.Left = 7.338!
        Me.txt_34.MultiLine = False
        Me.txt_34.Name = "txt_34"
        Me.txt_34.Style = "text-align: center; vertical-align: middle; "
        Me.txt_34.Text = "0"
        Me.txt_34.Top = 0.0!
        Me.txt_34.Width = 0.3!
        '
        'txt_35
        '
        Me.txt_35.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_35.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_35.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_35.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_35.Border.RightColor = System.Drawing.Color.Black
        Me.txt_35.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_35.Border.TopColor = System.Drawing.Color.Black
        Me.txt_35.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_35.CanGrow = False
        Me.txt_35.Height = 0.188!
        Me.txt_35.Left = 7.638!
        Me.txt_35.MultiLine = False
        Me.txt_35.Name = "txt_35"
        Me.txt_35.Style = "text-align: center; vertical-align: middle; "
        Me.txt_35.Text = "0"
        Me.txt_35.Top = 0.0!
        Me.txt_35.Width = 0.3!
        '
        'txt_T3
        '
        Me.txt_T3.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_T3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T3.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_T3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T3.Border.RightColor = System.Drawing.Color.Black
        Me.txt_T3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T3.Border.TopColor = System.Drawing.Color.Black
        Me.txt_T3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T3.CanGrow = False
        Me.txt_T3.Height = 0.188!
        Me.txt_T3.Left = 7.9375!
        Me.txt_T3.MultiLine = False
        Me.txt_T3.Name = "txt_T3"
        Me.txt_T3.Style = "text-align: right; vertical-align: middle; "
        Me.txt_T3.Text = "0"
        Me.txt_T3.Top = 0.0!
        Me.txt_T3.Width = 0.313!
        '
        'txt_41
        '
        Me.txt_41.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_41.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_41.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_41.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_41.Border.RightColor = System.Drawing.Color.Black
        Me.txt_41.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_41.Border.TopColor = System.Drawing.Color.Black
        Me.txt_41.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_41.CanGrow = False
        Me.txt_41.Height = 0.188!
        Me.txt_41.Left = 8.25!
        Me.txt_41.MultiLine = False
        Me.txt_41.Name = "txt_41"
        Me.txt_41.Style = "text-align: center; vertical-align: middle; "
        Me.txt_41.Text = "0"
        Me.txt_41.Top = 0.0!
        Me.txt_41.Width = 0.3!
        '
        'txt_42
        '
        Me.txt_42.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_42.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_42.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_42.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_42.Border.RightColor = System.Drawing.Color.Black
        Me.txt_42.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_42.Border.TopColor = System.Drawing.Color.Black
        Me.txt_42.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_42.CanGrow = False
        Me.txt_42.Height = 0.188!
        Me.txt_42.Left = 8.5625!
        Me.txt_42.MultiLine = False
        Me.txt_42.Name = "txt_42"
        Me.txt_42.Style = "text-align: center; vertical-align: middle; "
        Me.txt_42.Text = "0"
        Me.txt_42.Top = 0.0!
        Me.txt_42.Width = 0.3!
        '
        'txt_43
        '
        Me.txt_43.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_43.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_43.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_43.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_43.Border.RightColor = System.Drawing.Color.Black
        Me.txt_43.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_43.Border.TopColor = System.Drawing.Color.Black
        Me.txt_43.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_43.CanGrow = False
        Me.txt_43.Height = 0.188!
        Me.txt_43.Left = 8.85!
        Me.txt_43.MultiLine = False
        Me.txt_43.Name = "txt_43"
        Me.txt_43.Style = "text-align: center; vertical-align: middle; "
        Me.txt_43.Text = "0"
        Me.txt_43.Top = 0.0!
        Me.txt_43.Width = 0.3!
        '
        'txt_44
        '
        Me.txt_44.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_44.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_44.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_44.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_44.Border.RightColor = System.Drawing.Color.Black
        Me.txt_44.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_44.Border.TopColor = System.Drawing.Color.Black
        Me.txt_44.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_44.CanGrow = False
        Me.txt_44.Height = 0.188!
        Me.txt_44.Left = 9.15!
        Me.txt_44.MultiLine = False
        Me.txt_44.Name = "txt_44"
        Me.txt_44.Style = "text-align: center; vertical-align: middle; "
        Me.txt_44.Text = "0"
        Me.txt_44.Top = 0.0!
        Me.txt_44.Width = 0.3!
        '
        'txt_45
        '
        Me.txt_45.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_45.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_45.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_45.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_45.Border.RightColor = System.Drawing.Color.Black
        Me.txt_45.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_45.Border.TopColor = System.Drawing.Color.Black
        Me.txt_45.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_45.CanGrow = False
        Me.txt_45.Height = 0.188!
        Me.txt_45.Left = 9.45!
        Me.txt_45.MultiLine = False
        Me.txt_45.Name = "txt_45"
        Me.txt_45.Style = "text-align: center; vertical-align: middle; "
        Me.txt_45.Text = "0"
        Me.txt_45.Top = 0.0!
        Me.txt_45.Width = 0.3!
        '
        'txt_T4
        '
        Me.txt_T4.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_T4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T4.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_T4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T4.Border.RightColor = System.Drawing.Color.Black
        Me.txt_T4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T4.Border.TopColor = System.Drawing.Color.Black
        Me.txt_T4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_T4.CanGrow = False
        Me.txt_T4.Height = 0.188!
        Me.txt_T4.Left = 9.75!
        Me.txt_T4.MultiLine = False
        Me.txt_T4.Name = "txt_T4"
        Me.txt_T4.Style = "text-align: right; vertical-align: middle; "
        Me.txt_T4.Text = "0"
        Me.txt_T4.Top = 0.0!
        Me.txt_T4.Width = 0.313!
        '
        'txt_TT
        '
        Me.txt_TT.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_TT.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TT.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_TT.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TT.Border.RightColor = System.Drawing.Color.Black
        Me.txt_TT.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TT.Border.TopColor = System.Drawing.Color.Black
        Me.txt_TT.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_TT.CanGrow = False
        Me.txt_TT.Height = 0.1875!
        Me.txt_TT.Left = 10.0625!
        Me.txt_TT.MultiLine = False
        Me.txt_TT.Name = "txt_TT"
        Me.txt_TT.Style = "text-align: right; vertical-align: middle; "
        Me.txt_TT.Text = "0"
        Me.txt_TT.Top = 0.0!
        Me.txt_TT.Width = 0.375!
        '
        'Line6
        '
        Me.Line6.Border.BottomColor = System.Drawing.Color.Black
        Me.Line6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line6.Border.LeftColor = System.Drawing.Color.Black
        Me.Line6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line6.Border.RightColor = System.Drawing.Color.Black
        Me.Line6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line6.Border.TopColor = System.Drawing.Color.Black
        Me.Line6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line6.Height = 0.25!
        Me.Line6.Left = 2.8125!
        Me.Line6.LineWeight = 1.0!
        Me.Line6.Name = "Line6"
        Me.Line6.Top = 0.0!
        Me.Line6.Width = 0.0!
        Me.Line6.X1 = 2.8125!
        Me.Line6.X2 = 2.8125!
        Me.Line6.Y1 = 0.0!
        Me.Line6.Y2 = 0.25!
        '
        'Line7
        '
        Me.Line7.Border.BottomColor = System.Drawing.Color.Black
        Me.Line7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line7.Border.LeftColor = System.Drawing.Color.Black
        Me.Line7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line7.Border.RightColor = System.Drawing.Color.Black
        Me.Line7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line7.Border.TopColor = System.Drawing.Color.Black
        Me.Line7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line7.Height = 0.25!
        Me.Line7.Left = 4.625!
        Me.Line7.LineWeight = 1.0!
        Me.Line7.Name = "Line7"
        Me.Line7.Top = 0.0!
        Me.Line7.Width = 0.0!
        Me.Line7.X1 = 4.625!
        Me.Line7.X2 = 4.625!
        Me.Line7.Y1 = 0.0!
        Me.Line7.Y2 = 0.25!
        '
        'Line8
        '
        Me.Line8.Border.BottomColor = System.Drawing.Color.Black
        Me.Line8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line8.Border.LeftColor = System.Drawing.Color.Black
        Me.Line8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line8.Border.RightColor = System.Drawing.Color.Black
        Me.Line8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line8.Border.TopColor = System.Drawing.Color.Black
        Me.Line8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line8.Height = 0.25!
        Me.Line8.Left = 6.4375!
        Me.Line8.LineWeight = 1.0!
        Me.Line8.Name = "Line8"
        Me.Line8.Top = 0.0!
        Me.Line8.Width = 0.0!
        Me.Line8.X1 = 6.4375!
        Me.Line8.X2 = 6.4375!
        Me.Line8.Y1 = 0.0!
        Me.Line8.Y2 = 0.25!
        '
        'Line9
        '
        Me.Line9.Border.BottomColor = System.Drawing.Color.Black
        Me.Line9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line9.Border.LeftColor = System.Drawing.Color.Black
        Me.Line9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line9.Border.RightColor = System.Drawing.Color.Black
        Me.Line9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line9.Border.TopColor = System.Drawing.Color.Black
        Me.Line9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line9.Height = 0.25!
        Me.Line9.Left = 8.25!
        Me.Line9.LineWeight = 1.0!
        Me.Line9.Name = "Line9"
        Me.Line9.Top = 0.0!
        Me.Line9.Width = 0.0!
        Me.Line9.X1 = 8.25!
        Me.Line9.X2 = 8.25!
        Me.Line9.Y1 = 0.0!
        Me.Line9.Y2 = 0.25!
        '
        'Line10
        '
        Me.Line10.Border.BottomColor = System.Drawing.Color.Black
        Me.Line10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line10.Border.LeftColor = System.Drawing.Color.Black
        Me.Line10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line10.Border.RightColor = System.Drawing.Color.Black
        Me.Line10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line10.Border.TopColor = System.Drawing.Color.Black
        Me.Line10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line10.Height = 0.25!
        Me.Line10.Left = 10.0625!
        Me.Line10.LineWeight = 1.0!
        Me.Line10.Name = "Line10"
        Me.Line10.Top = 0.0!
        Me.Line10.Width = 0.0!
        Me.Line10.X1 = 10.0625!
        Me.Line10.X2 = 10.0625!
        Me.Line10.Y1 = 0.0!
        Me.Line10.Y2 = 0.25!
        '
        'PageFooter1
        '
        Me.PageFooter1.Height = 0.25!
        Me.PageFooter1.Name = "PageFooter1"
        '
        'Line5
        '
        Me.Line5.Border.BottomColor = System.Drawing.Color.Black
        Me.Line5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line5.Border.LeftColor = System.Drawing.Color.Black
        Me.Line5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line5.Border.RightColor = System.Drawing.Color.Black
        Me.Line5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line5.Border.TopColor = System.Drawing.Color.Black
        Me.Line5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Line5.Height = 0.5625!
        Me.Line5.Left = 10.0625!
        Me.Line5.LineWeight = 1.0!
        Me.Line5.Name = "Line5"
        Me.Line5.Top = 0.8125!
        Me.Line5.Width = 0.0!
        Me.Line5.X1 = 10.0625!
        Me.Line5.X2 = 10.0625!
        Me.Line5.Y1 = 0.8125!
        Me.Line5.Y2 = 1.375!
        '
        'RptMoActivity
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.25!
        Me.PageSettings.Margins.Right = 0.25!
        Me.PageSettings.Margins.Top = 0.25!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.PageFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font" &
            "-size: 10pt; color: Black; ddo-char-set: 204; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "He" &
            "ading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_MA_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_MA_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_MA_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_MA_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_MA_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_MA_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Tot_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Tot_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Tot_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Tot_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Tot_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Tot_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Day_45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Date_45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_RowHdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_T0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_T1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_T2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_T3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_T4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
