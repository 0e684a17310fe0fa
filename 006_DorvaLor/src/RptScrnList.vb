' Builds a screening list report that prints one detail subreport per screening type through a
' single SubReport control in the Detail section. ReportStart fills the list of type names, either
' the single type passed in the body text or, for "(All)", the distinct screening names read from
' the Ini table. DataInitialize first walks the incoming student reader to update the review
' table, then swaps in a reader of at most that many student rows, so Detail is driven by the type
' count rather than by students. Detail_Format takes the next name in order and attaches the
' matching subreport. Option Compare Text makes the string comparisons here, Select Case included,
' case-insensitive.
Option Compare Text

#Region " Imports "

Imports System
Imports System.Drawing
Imports System.ComponentModel

Imports System.Windows.Forms


#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Public Class RptScrnList
    Inherits NABaseRpt

#Region " ActiveReports Designer generated code "

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

	'NOTE: The following procedure is required by the ActiveReports Designer
	'It can be modified using the ActiveReports Designer. 
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptScrnList))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.VisionDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.76!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.VisionDtl})
        Me.Detail.Height = 0.2812501!
        Me.Detail.Name = "Detail"
        '
        'VisionDtl
        '
        Me.VisionDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.VisionDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.VisionDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.VisionDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.VisionDtl.Border.RightColor = System.Drawing.Color.Black
        Me.VisionDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.VisionDtl.Border.TopColor = System.Drawing.Color.Black
        Me.VisionDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.VisionDtl.CloseBorder = False
        Me.VisionDtl.Height = 0.188!
        Me.VisionDtl.Left = 0.0!
        Me.VisionDtl.Name = "VisionDtl"
        Me.VisionDtl.Report = Nothing
        Me.VisionDtl.Top = 0.0625!
        Me.VisionDtl.Width = 7.5!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.354!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScrnList
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ddo-char-set: 204; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; " &
            "", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub

    Friend WithEvents VisionDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport

#End Region

#Region " Class Level Variable Declarations "

#Region " Variables that are User Accessible "


#End Region

#Region " Variables that are NOT User Accessible "

	Dim scrn_type As Integer
	Dim numIters As Integer		'# of subreports to create
	Dim rptType As String
    Dim scrns As List(Of String)

    ''' <summary>
    ''' Replaced by a new subreport on every Detail pass.
    ''' </summary>
    Dim subRpt As NABaseSubRpt

#End Region

#End Region


#Region " Code for Data Setup/Retrieval "

    Private Sub RptScreenings_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

		Me.ShowRecordCount = false

        scrns = New List(Of String)
        ' BodyText holds either one screening type name or "(All)"; under Option Compare Text
        ' "(all)" also matches.
        rptType = Me.ReportData.BodyText
        If rptType = "(All)" Then
            Dim scrn As String
            Dim oIni As New NAV4_DBAcc.Ini_Data
            ' When Load_col returns 0, the four built-in names are used in place of stored ones.
            If oIni.Load_col("Section_Name = 'Screenings' Order By Key_Name", False, RptStuf.NA_Globals.DBType) = 0 Then
                scrns.Add("Vision")
                scrns.Add("Hearing")
                scrns.Add("Ht/Wt")
                scrns.Add("Spinal")
            Else
                ' Keeps the Key_Name order from the query, dropping later duplicates: "Vision",
                ' "vision", "Dental" gives Vision, Dental.
                For i As Integer = 0 To oIni.Count - 1
                    scrn = oIni(i).Key_Value
                    ' List.Contains compares case-sensitively, even under Option Compare Text, so
                    ' the test uses the = operator, which follows Option Compare Text.
                    If Not scrns.Exists(Function(s) s = scrn) Then
                        scrns.Add(scrn)
                    End If
                Next
            End If
            oIni = Nothing
        Else
            scrns.Add(rptType)
        End If

        ' Fixes how many student rows DataInitialize will fetch to drive the Detail section.
        numIters = scrns.Count

	End Sub

	Private Sub RptScrnList_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

		'---------------------------------------------------------
		'Create list of all Students to be processed *** ONLY ***
		'---------------------------------------------------------
		Dim currStudent As Integer
		Dim numSyncd As Integer = 0
		' Each student row updates the review table before the reader is replaced below.
		While Me.dr.Read
			currStudent = NAV4_DBAcc.GenDB.drInt(Me.dr, "Student_Key")
			numSyncd = numSyncd + 1
            Share_Rpts.Update_RevTbl(currStudent, Me.ReportData.ReviewType, NAV4_DBAcc.GenDB.drShrt(Me.dr, "School_No"), Me.ReportData)
		End While

        ' The reader must be closed before ReportData retrieves the next recordset into dr.
        RptStuf.DB_Access.CloseDataReader(dr)

		Me.ReportData.callingForm.Progress = numSyncd

        ' The student keys themselves go unused in Detail; only the row count matters, one row per
        ' screening name, e.g. two names fetch at most two rows.
        Me.ReportData.RetrieveData(1, "Select top " & numIters.ToString & " Student_Key from Students (Nolock)")
		Me.dr = Me.ReportData.Recordset

	End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim strgSQL As String = ""
        ' A Static local keeps its value across Detail_Format calls on this instance; starting at
        ' -1 makes the first pass use index 0.
        Static currIndex As Integer = -1

        Try

            ' With no reader, no subreport is attached for this pass.
            If Me.dr Is Nothing Then
                Exit Sub
            End If

            If Me.ReportData.createFlatFile Then
                Me.WriteFlatFile()
            End If

            currIndex += 1

            ' Known names get a dedicated subreport; any other stored name falls to the generic
            ' subreport, which is told its type name.
            Select Case scrns.Item(currIndex)
                Case "Vision"
                    Me.subRpt = New RptVisionDtl()
                    CType(subRpt, RptVisionDtl).UseStudentName = True
                Case "Hearing"
                    Me.subRpt = New RptHearingDtl()
                    CType(subRpt, RptHearingDtl).UseStudentName = True
                Case "Ht/Wt"
                    Me.subRpt = New RptHtWtDtl()
                    CType(subRpt, RptHtWtDtl).UseStudentName = True
                Case "Acanthosis"
                    Me.subRpt = New RptAcanthosisDtl()
                    CType(subRpt, RptAcanthosisDtl).UseStudentName = True
                Case "Blood Press"
                    Me.subRpt = New RptBloodPressDtl()
                    CType(subRpt, RptBloodPressDtl).UseStudentName = True
                Case "Drug"
                    Me.subRpt = New RptDrugDtl()
                    CType(subRpt, RptDrugDtl).UseStudentName = True
                Case Else
                    Me.subRpt = New RptScrnListTypeDtl()
                    CType(subRpt, RptScrnListTypeDtl).UseStudentName = True
                    CType(subRpt, RptScrnListTypeDtl).ScreeningType = scrns.Item(currIndex)
            End Select

            ' Each subreport gets its own merged copy of this report's data, built around a new
            ' clsIScrnList.
            subRpt.ReportData = RptStuf.MergeRptData(New clsIScrnList(), Me.ReportData)

            strgSQL = Me.ReportData.GetSQLStatement(1)

            'Store SQL string in .Tag property to retrieve
            'it when ActiveReports Object gets generated
            Me.subRpt.Tag = strgSQL

            ' The one SubReport control is re-pointed at the new subreport on each pass.
            Me.VisionDtl.Report = subRpt

            If currIndex >= scrns.Count Then
                StopReading = True
            End If

        Catch exp As Exception
			
			Err_Hndler(exp, Me.ReportData.UserCancelled, "RptScrnList:Detail_Format")

        End Try

    End Sub

#End Region

End Class
