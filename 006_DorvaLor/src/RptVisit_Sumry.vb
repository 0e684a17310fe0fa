Imports System.ComponentModel
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class RptVisit_Sumry
    Inherits NABaseRpt
    Private ARcomponents As IContainer

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    ''' <summary>
    ''' InitializeComponent has to run here so the sections and header labels exist before
    ''' ReportStart changes their text or visibility.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ARcomponents is released only on an explicit dispose (disposing True) and only when it was
    ''' set; the base class is then always given the same flag so it can release its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptVisit_Sumry))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.RptSubVsts = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.lbl_FootNote = New GrapeCity.ActiveReports.SectionReportModel.Label()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_FootNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lin_Header2, Me.lbl_Hdr8})
        Me.PageHeader.Height = 1.010417!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr1.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = ""
        Me.lbl_Hdr1.Text = "Name / ID / DOB"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 1.5!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr2.Height = 0.1875!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 1.5625!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = ""
        Me.lbl_Hdr2.Text = "Type"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 0.5!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr3.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr3.Height = 0.1875!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 2.0625!
        Me.lbl_Hdr3.MultiLine = False
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = "text-align: center; "
        Me.lbl_Hdr3.Text = "Date"
        Me.lbl_Hdr3.Top = 0.8125!
        Me.lbl_Hdr3.Width = 0.6875!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr4.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr4.Height = 0.1875!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 2.75!
        Me.lbl_Hdr4.MultiLine = False
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: right; "
        Me.lbl_Hdr4.Text = "Time In"
        Me.lbl_Hdr4.Top = 0.8125!
        Me.lbl_Hdr4.Width = 0.5625!
        '
        'lbl_Hdr5
        '
        Me.lbl_Hdr5.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr5.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr5.Height = 0.1875!
        Me.lbl_Hdr5.HyperLink = Nothing
        Me.lbl_Hdr5.Left = 3.3125!
        Me.lbl_Hdr5.MultiLine = False
        Me.lbl_Hdr5.Name = "lbl_Hdr5"
        Me.lbl_Hdr5.Style = "text-align: right; "
        Me.lbl_Hdr5.Text = "Time Out"
        Me.lbl_Hdr5.Top = 0.8125!
        Me.lbl_Hdr5.Width = 0.625!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr6.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr6.Height = 0.1875!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 3.9375!
        Me.lbl_Hdr6.MultiLine = False
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center; "
        Me.lbl_Hdr6.Text = "Rel'd To"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.875!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr7.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr7.Height = 0.1875!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 5.25!
        Me.lbl_Hdr7.MultiLine = False
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: center; "
        Me.lbl_Hdr7.Text = "Description"
        Me.lbl_Hdr7.Top = 0.8125!
        Me.lbl_Hdr7.Width = 2.1875!
        '
        'lin_Header2
        '
        Me.lin_Header2.Border.BottomColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.LeftColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.RightColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Border.TopColor = System.Drawing.Color.Black
        Me.lin_Header2.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lin_Header2.Height = 0.0!
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.0!
        Me.lin_Header2.Width = 7.375!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.4375!
        Me.lin_Header2.Y1 = 1.0!
        Me.lin_Header2.Y2 = 1.0!
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Hdr8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Hdr8.Height = 0.1875!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 4.8125!
        Me.lbl_Hdr8.MultiLine = False
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "text-align: center; "
        Me.lbl_Hdr8.Text = "Nurse"
        Me.lbl_Hdr8.Top = 0.8125!
        Me.lbl_Hdr8.Width = 0.4375!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.RptSubVsts})
        Me.Detail.Height = 0.2604167!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'RptSubVsts
        '
        Me.RptSubVsts.Border.BottomColor = System.Drawing.Color.Black
        Me.RptSubVsts.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubVsts.Border.LeftColor = System.Drawing.Color.Black
        Me.RptSubVsts.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubVsts.Border.RightColor = System.Drawing.Color.Black
        Me.RptSubVsts.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubVsts.Border.TopColor = System.Drawing.Color.Black
        Me.RptSubVsts.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.RptSubVsts.CloseBorder = False
        Me.RptSubVsts.Height = 0.1875!
        Me.RptSubVsts.Left = 0.0625!
        Me.RptSubVsts.Name = "RptSubVsts"
        Me.RptSubVsts.Report = Nothing
        Me.RptSubVsts.Top = 0.0625!
        Me.RptSubVsts.Width = 7.375!
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_FootNote})
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'lbl_FootNote
        '
        Me.lbl_FootNote.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_FootNote.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_FootNote.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_FootNote.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_FootNote.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_FootNote.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_FootNote.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_FootNote.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_FootNote.Height = 0.1875!
        Me.lbl_FootNote.HyperLink = Nothing
        Me.lbl_FootNote.Left = 2.5!
        Me.lbl_FootNote.MultiLine = False
        Me.lbl_FootNote.Name = "lbl_FootNote"
        Me.lbl_FootNote.Style = "text-align: center; "
        Me.lbl_FootNote.Text = "* Indicates most recent change date."
        Me.lbl_FootNote.Top = 0.0!
        Me.lbl_FootNote.Width = 2.5!
        '
        'RptVisit_Sumry
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.75!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.75!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; f" &
                    "ont-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_FootNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' These controls are Friend WithEvents so the event handlers below can change heading Text and
    ''' Visible for each sub-report number.
    ''' </summary>
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    ''' <summary>
    ''' RptSubVsts is the only control in Detail; Detail_Format either gives it a RptSubVisitSumry
    ''' or sets it back to Nothing.
    ''' </summary>
    Friend WithEvents RptSubVsts As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_FootNote As GrapeCity.ActiveReports.SectionReportModel.Label

    ''' <summary>
    ''' Only sub-report numbers 10, 3 and 2 change a heading; any other number keeps the designer
    ''' text set in InitializeComponent.
    ''' </summary>
    Private Sub RptVisit_Sumry_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Try
            ' Column headings change to match the chosen sub-report.
            If (ReportData.SubReportNo = 10) Then
                lbl_Hdr1.Text = "Teacher's Name"
            ElseIf (ReportData.SubReportNo = 3) Then
                ' For sub-report 3 both the Type and Description headings are hidden and their
                ' space stays empty.
                lbl_Hdr7.Visible = False
                lbl_Hdr2.Visible = False
            ElseIf (ReportData.SubReportNo = 2) Then
                lbl_Hdr7.Text = NA_Globals.Med_Code_Name
            End If

        Catch ex As Exception
            ' Exceptions are handed to Err_Hndler with the UserCancelled flag rather than rethrown
            ' from this handler.
            Err_Hndler(ex, ReportData.UserCancelled, "RptVisit_Sumry:ReportStart")
        End Try
    End Sub

    ''' <summary>
    ''' Builds rpt_vsts, whose count Detail_Format checks before attaching the sub-report, and then
    ''' replaces dr with a fresh reader.
    ''' </summary>
    Private Sub RptVisit_Sumry_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        Dim pos As Int32
        Dim pos2 As Int32 = -1
        Dim SqlText As String
        Dim AllStuds_Flag As Boolean
        Dim ChkLogged_In As Boolean
        Dim wrk_vsts As Visit_Logs
        Dim a_vst As Visit_Log
        Dim vst_list2 As List(Of String)
        Dim the_key As String
        Dim vl_ndx As Int32

        Try
            wrk_vsts = New Visit_Logs
            rpt_vsts = New Visit_Logs
            ' ChkLogged_In is set True only in the SELECT branch of sub-report 9, so every other
            ' placeholder is dated today.
            ChkLogged_In = False
            ' This sub-report does not read visits; it builds one "[No Show]" placeholder per
            ' row, with Visit_No -1 and type "Daily".
            If (ReportData.SubReportNo = 9) Then
                ' With a one-column reader every row gets the student key from BodyText
                ' instead of the reader.
                If (dr.FieldCount() = 1) Then
                    ' Every placeholder gets this one student key, and the reader's single column
                    ' is used only to count rows, never read.
                    pos2 = ParseInt(ReportData.BodyText)
                    AllStuds_Flag = False
                Else
                    ' The statement is fetched only to test how it starts; it is not run here.
                    SqlText = SQL_Stmt_Get(ReportData)
                    ' Only a SELECT statement means the reader carries Visit_Date; otherwise
                    ' each row has its own Student_Key and the date is today.
                    If (SqlText.ToUpper.StartsWith("SELECT ")) Then
                        pos2 = ParseInt(ReportData.BodyText)
                        AllStuds_Flag = False
                        ChkLogged_In = True
                    Else
                        AllStuds_Flag = True
                    End If
                End If
                ' With no rows rpt_vsts stays empty, so Detail_Format stops reading without
                ' attaching the sub-report.
                If (dr.HasRows) Then
                    While (dr.Read)
                        a_vst = New Visit_Log
                        With a_vst
                            If (AllStuds_Flag) Then
                                .Student_Key = drInt(dr, "Student_Key")
                            Else
                                .Student_Key = pos2
                            End If
                            .Visit_No = -1
                            .Visit_Type = "Daily"
                            If (ChkLogged_In = True) Then
                                .Visit_Date = drDat(dr, "Visit_Date")
                            Else
                                .Visit_Date = Date.Today()
                            End If
                            .Notes = "[No Show]"
                        End With
                        rpt_vsts.Add(a_vst)
                    End While
                End If
            Else
                ' Statement 1 of ReportData supplies the visit rows; its select list is rewritten
                ' below.
                SqlText = ReportData.GetSQLStatement(1)

                ' Everything from " From " on is kept and the select list becomes VL.*; the
                ' match is case-sensitive, and without it the statement is used unchanged.
                pos = SqlText.IndexOf(" From ")
                If (pos > -1) Then
                    SqlText = "Select VL.*" & SqlText.Substring(pos)
                End If
                pos = wrk_vsts.Load_col(SqlText)
                vst_list2 = New List(Of String)
                ' wrk_vsts holds every row read, older revisions included, and the loop keeps one
                ' row per key; e.g. rows 57_3 rev 1, 58_1 rev 0, 57_3 rev 2 end as [58_1, 57_3 rev
                ' 2], because a replaced visit moves to the end of the list.
                For Each a_vst In wrk_vsts
                    ' Visits are keyed by student and visit number, e.g. student 57 with visit
                    ' 3 gives "57_3", so revisions of one visit share a key.
                    the_key = a_vst.Student_Key.ToString() & "_"
                    the_key &= a_vst.Visit_No.ToString()
                    ' vst_list2 and rpt_vsts are kept parallel: the key at index i belongs to
                    ' the visit at index i in rpt_vsts.
                    vl_ndx = vst_list2.IndexOf(the_key)
                    If (vl_ndx > -1) Then
                        ' Only a strictly higher Revision_No replaces the kept row; on equal
                        ' revisions the first one read stays.
                        If (a_vst.Revision_No > rpt_vsts(vl_ndx).Revision_No) Then
                            ' The old entry is removed from both lists and the new one
                            ' appended to both, so the two lists stay aligned.
                            rpt_vsts.RemoveAt(vl_ndx)
                            vst_list2.RemoveAt(vl_ndx)
                            vst_list2.Add(the_key)
                            Dim cur_vst As New Visit_Log
                            ' rpt_vsts receives a new Visit_Log filled by Visit_Logs.Copy rather
                            ' than the object held in wrk_vsts, which is cleared after the loop.
                            Visit_Logs.Copy(a_vst, cur_vst)
                            rpt_vsts.Add(cur_vst)
                            cur_vst = Nothing
                        End If
                    Else
                        vst_list2.Add(the_key)
                        Dim cur_vst As New Visit_Log
                        Visit_Logs.Copy(a_vst, cur_vst)
                        rpt_vsts.Add(cur_vst)
                        cur_vst = Nothing
                    End If
                Next
                ' Progress is given the number of distinct student/visit keys kept.
                ReportData.callingForm.Progress = rpt_vsts.Count()
                wrk_vsts.Clear()
                wrk_vsts = Nothing
            End If

            a_vst = Nothing
            ' The reader is replaced after the visit list is built, so nothing above may use
            ' dr after this point.
            ReportData.RetrieveData(1)
            ' Both branches end here: statement 1 is retrieved again and dr is pointed at the new
            ' Recordset.
            dr = ReportData.Recordset

        Catch ex As Exception
            ' An exception leaves rpt_vsts holding whatever was added before it, and dr unchanged
            ' if the failure came before RetrieveData.
            Err_Hndler(ex, ReportData.UserCancelled, "RptVisit_Sumry:DataInitialize")
        End Try
    End Sub
    ''' <summary>
    ''' A Static local in an instance method lives per report instance, so a new RptVisit_Sumry
    ''' starts cnt_down at 0 and attaches its sub-report once.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim StepNo As Int32 = 0
        ' cnt_down keeps its value across Format calls, so the sub-report is attached only on
        ' the first pass; every later pass stops reading.
        Static cnt_down As Int32
        Try
            ' With no visits the sub-report is never attached and the list is cleared.
            If (rpt_vsts.Count() > 0) AndAlso (cnt_down < 1) Then
                StepNo = 1
                ' cnt_down is always 0 on the only pass that gets here, so this resets Progress to
                ' 0.
                ReportData.callingForm.Progress = cnt_down
                StepNo = 2
                ' The flat file is written at most once per report instance, before the sub-report
                ' is attached.
                If (ReportData.createFlatFile) Then
                    WriteFlatFile()
                End If

                Dim sub_rpt As New RptSubVisitSumry
                StepNo = 3
                ' The sub-report receives the report number as a string through Tag.
                sub_rpt.Tag = ReportData.SubReportNo.ToString()
                StepNo = 4
                sub_rpt.ReportData = ReportData
                StepNo = 5
                RptSubVsts.Report = sub_rpt
            Else
                StepNo = 10
                ' On the second pass cnt_down is 1, so the report stops reading, detaches the
                ' sub-report and empties rpt_vsts; Detail is thus formatted with the sub-report
                ' only once.
                StopReading = True
                StepNo = 11
                RptSubVsts.Report = Nothing
                StepNo = 12
                rpt_vsts.Clear()
            End If
            StepNo = 20
            ' cnt_down is raised on every pass, including the pass that stops reading.
            cnt_down += 1
            StepNo = 21

        Catch ex As Exception
            ' Errors are logged and not rethrown; StepNo shows the last step reached.
            Put2File("RptVisit_Sumry.Detail_Format: error(" & StepNo.ToString & ") - " & ex.Message)
        End Try
    End Sub

End Class
