' Builds the drug-screening subreport: a group header of column titles and one detail row per drug
' screening of the selected student. ReportStart reloads the screenings with the SQL narrowed to
' drug screenings. It then drops same-day duplicates, sets RecordCount to what is left, and hides
' the header when nothing remains. Detail_Format then fills each row from Scrns(CurrentIndex) and
' looks up the student again for every row. UseStudentName must be set before the report starts,
' because both events read it. Option Compare Text makes the plain string comparisons below, such
' as "Fail" and "Ref. Not Exa", ignore case.
Option Compare Text

Imports NAV4_DBAcc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptDrugDtl
    Inherits NABaseSubRpt

    ''' <summary>
    ''' Filled and de-duplicated in ReportStart, then indexed by CurrentIndex in Detail_Format.
    ''' </summary>
    Private Scrns As Screenings
    ''' <summary>
    ''' Created only when ReportStart finds rows, and reused and cleared for every detail row.
    ''' </summary>
    Private stdnts As Students
    ''' <summary>
    ''' When True, the first column shows the student's name instead of the screener's, and its
    ''' header is relabelled.
    ''' </summary>
    Private useStudName As Boolean

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptDrugDtl))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_Date = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_By = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_BP = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.lbl_Result = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.txt_Disp = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Notes = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GrpHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GrpFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Result, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Date, Me.txt_By, Me.txt_BP, Me.lbl_Result, Me.txt_Disp, Me.txt_Notes})
        Me.Detail.Height = 0.3125001!
        Me.Detail.Name = "Detail"
        '
        'lbl_Date
        '
        Me.lbl_Date.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Date.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Date.Height = 0.1875!
        Me.lbl_Date.HyperLink = Nothing
        Me.lbl_Date.Left = 0!
        Me.lbl_Date.MultiLine = False
        Me.lbl_Date.Name = "lbl_Date"
        Me.lbl_Date.Style = "text-align: center; "
        Me.lbl_Date.Text = Nothing
        Me.lbl_Date.Top = 0.0625!
        Me.lbl_Date.Width = 0.75!
        '
        'txt_By
        '
        Me.txt_By.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_By.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_By.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.RightColor = System.Drawing.Color.Black
        Me.txt_By.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.Border.TopColor = System.Drawing.Color.Black
        Me.txt_By.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_By.CanShrink = True
        Me.txt_By.Height = 0.1875!
        Me.txt_By.Left = 0.8125!
        Me.txt_By.Name = "txt_By"
        Me.txt_By.Style = "ddo-char-set: 0; "
        Me.txt_By.Text = Nothing
        Me.txt_By.Top = 0.0625!
        Me.txt_By.Width = 1.3125!
        '
        'txt_BP
        '
        Me.txt_BP.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_BP.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BP.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_BP.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BP.Border.RightColor = System.Drawing.Color.Black
        Me.txt_BP.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BP.Border.TopColor = System.Drawing.Color.Black
        Me.txt_BP.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_BP.CanShrink = True
        Me.txt_BP.Height = 0.1875!
        Me.txt_BP.Left = 2.1875!
        Me.txt_BP.Name = "txt_BP"
        Me.txt_BP.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_BP.Text = Nothing
        Me.txt_BP.Top = 0.0625!
        Me.txt_BP.Width = 1.0625!
        '
        'lbl_Result
        '
        Me.lbl_Result.Border.BottomColor = System.Drawing.Color.Black
        Me.lbl_Result.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Result.Border.LeftColor = System.Drawing.Color.Black
        Me.lbl_Result.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Result.Border.RightColor = System.Drawing.Color.Black
        Me.lbl_Result.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Result.Border.TopColor = System.Drawing.Color.Black
        Me.lbl_Result.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.lbl_Result.Height = 0.1875!
        Me.lbl_Result.HyperLink = Nothing
        Me.lbl_Result.Left = 3.3125!
        Me.lbl_Result.Name = "lbl_Result"
        Me.lbl_Result.Style = "text-align: center; "
        Me.lbl_Result.Text = Nothing
        Me.lbl_Result.Top = 0.0625!
        Me.lbl_Result.Width = 0.9375!
        '
        'txt_Disp
        '
        Me.txt_Disp.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Disp.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Disp.CanShrink = True
        Me.txt_Disp.Height = 0.1875!
        Me.txt_Disp.Left = 4.3125!
        Me.txt_Disp.Name = "txt_Disp"
        Me.txt_Disp.Style = "ddo-char-set: 0; text-align: center; "
        Me.txt_Disp.Text = Nothing
        Me.txt_Disp.Top = 0.0625!
        Me.txt_Disp.Width = 0.875!
        '
        'txt_Notes
        '
        Me.txt_Notes.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Notes.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Notes.CanShrink = True
        Me.txt_Notes.Height = 0.1875!
        Me.txt_Notes.Left = 5.25!
        Me.txt_Notes.Name = "txt_Notes"
        Me.txt_Notes.Style = "ddo-char-set: 0; "
        Me.txt_Notes.Text = Nothing
        Me.txt_Notes.Top = 0.0625!
        Me.txt_Notes.Width = 2.0!
        '
        'GrpHdr
        '
        Me.GrpHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label12, Me.Label15, Me.Label17})
        Me.GrpHdr.Height = 0.4375!
        Me.GrpHdr.Name = "GrpHdr"
        '
        'Label8
        '
        Me.Label8.Border.BottomColor = System.Drawing.Color.Black
        Me.Label8.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.LeftColor = System.Drawing.Color.Black
        Me.Label8.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.RightColor = System.Drawing.Color.Black
        Me.Label8.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Border.TopColor = System.Drawing.Color.Black
        Me.Label8.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label8.Height = 0.1875!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 0.8125!
        Me.Label8.MultiLine = False
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "text-align: left; font-weight: bold; "
        Me.Label8.Text = "Screened by"
        Me.Label8.Top = 0.25!
        Me.Label8.Width = 1.3125!
        '
        'Label9
        '
        Me.Label9.Border.BottomColor = System.Drawing.Color.Black
        Me.Label9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.LeftColor = System.Drawing.Color.Black
        Me.Label9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.RightColor = System.Drawing.Color.Black
        Me.Label9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Border.TopColor = System.Drawing.Color.Black
        Me.Label9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label9.Height = 0.1875!
        Me.Label9.HyperLink = Nothing
        Me.Label9.Left = 4.3125!
        Me.Label9.MultiLine = False
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "text-align: center; font-weight: bold; "
        Me.Label9.Text = "Disposition"
        Me.Label9.Top = 0.25!
        Me.Label9.Width = 0.875!
        '
        'Label10
        '
        Me.Label10.Border.BottomColor = System.Drawing.Color.Black
        Me.Label10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.LeftColor = System.Drawing.Color.Black
        Me.Label10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.RightColor = System.Drawing.Color.Black
        Me.Label10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label10.Border.TopColor = System.Drawing.Color.Black
        Me.Label10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label10.Height = 0.1875!
        Me.Label10.HyperLink = Nothing
        Me.Label10.Left = 0!
        Me.Label10.MultiLine = False
        Me.Label10.Name = "Label10"
        Me.Label10.Style = "text-align: center; font-weight: bold; "
        Me.Label10.Text = "   Date   "
        Me.Label10.Top = 0.25!
        Me.Label10.Width = 0.75!
        '
        'Label11
        '
        Me.Label11.Border.BottomColor = System.Drawing.Color.Black
        Me.Label11.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.LeftColor = System.Drawing.Color.Black
        Me.Label11.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.RightColor = System.Drawing.Color.Black
        Me.Label11.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label11.Border.TopColor = System.Drawing.Color.Black
        Me.Label11.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label11.Height = 0.1875!
        Me.Label11.HyperLink = Nothing
        Me.Label11.Left = 2.1875!
        Me.Label11.MultiLine = False
        Me.Label11.Name = "Label11"
        Me.Label11.Style = "text-align: center; font-weight: bold; "
        Me.Label11.Text = "Reason"
        Me.Label11.Top = 0.25!
        Me.Label11.Width = 1.0625!
        '
        'Label12
        '
        Me.Label12.Border.BottomColor = System.Drawing.Color.Black
        Me.Label12.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.LeftColor = System.Drawing.Color.Black
        Me.Label12.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.RightColor = System.Drawing.Color.Black
        Me.Label12.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label12.Border.TopColor = System.Drawing.Color.Black
        Me.Label12.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label12.Height = 0.1875!
        Me.Label12.HyperLink = Nothing
        Me.Label12.Left = 3.3125!
        Me.Label12.MultiLine = False
        Me.Label12.Name = "Label12"
        Me.Label12.Style = "text-align: center; font-weight: bold; "
        Me.Label12.Text = "Result"
        Me.Label12.Top = 0.25!
        Me.Label12.Width = 0.9375!
        '
        'Label15
        '
        Me.Label15.Border.BottomColor = System.Drawing.Color.Black
        Me.Label15.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label15.Border.LeftColor = System.Drawing.Color.Black
        Me.Label15.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label15.Border.RightColor = System.Drawing.Color.Black
        Me.Label15.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label15.Border.TopColor = System.Drawing.Color.Black
        Me.Label15.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label15.Height = 0.25!
        Me.Label15.HyperLink = Nothing
        Me.Label15.Left = 0!
        Me.Label15.MultiLine = False
        Me.Label15.Name = "Label15"
        Me.Label15.Style = "font-weight: bold; font-size: 12pt; "
        Me.Label15.Text = "Screenings: Drug"
        Me.Label15.Top = 0!
        Me.Label15.Width = 2.125!
        '
        'Label17
        '
        Me.Label17.Border.BottomColor = System.Drawing.Color.Black
        Me.Label17.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label17.Border.LeftColor = System.Drawing.Color.Black
        Me.Label17.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label17.Border.RightColor = System.Drawing.Color.Black
        Me.Label17.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label17.Border.TopColor = System.Drawing.Color.Black
        Me.Label17.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.Label17.Height = 0.1875!
        Me.Label17.HyperLink = Nothing
        Me.Label17.Left = 5.3125!
        Me.Label17.MultiLine = False
        Me.Label17.Name = "Label17"
        Me.Label17.Style = "text-align: center; font-weight: bold; "
        Me.Label17.Text = "Notes"
        Me.Label17.Top = 0.25!
        Me.Label17.Width = 0.75!
        '
        'GrpFtr
        '
        Me.GrpFtr.Height = 0.01041667!
        Me.GrpFtr.Name = "GrpFtr"
        '
        'RptDrugDtl
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.291667!
        Me.Sections.Add(Me.GrpHdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GrpFtr)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_By, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_BP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Result, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Disp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Notes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents GrpHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Label17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Date As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_By As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_BP As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents lbl_Result As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Disp As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Notes As GrapeCity.ActiveReports.SectionReportModel.TextBox

    Public Property UseStudentName() As Boolean
        Get
            Return useStudName
        End Get
        Set(ByVal value As Boolean)
            useStudName = value
        End Set
    End Property

    Public Sub New()

        ' The default shows screener names.
        useStudName = False

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub RptDrugDtl_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' The selection name is used only in the trace log entry below.
        Dim SelName As String = Tag.ToString()      ' Get our selection name from the XML file

        ' We will have already opened the Screenings table with proper selection.  But...the Screenings table may have 
        ' had several screenings entered on the same day.  In some cases, we only want to display on row for each 
        ' day a grade screening was entered.  We will go ahead an load the Screening table again into the Scrns
        ' table.  Once we have this Scrns table filled, we will remove the duplicate dates.  This will ensure that
        ' each day is displayed only once.  Or, at least that's the theory.
        Table_Abbr("Screenings")                            ' create abbreviated names for Screenings names
        Scrns = New Screenings()
        ' With no ReportData the report is cancelled before any SQL is built.
        If ReportData Is Nothing Then
            Cancel()
            Exit Sub
        End If

        ' Adds the drug filter to the screening SQL. If the SQL has "... Where School_No = 5 Order
        ' By X", the text goes just after "Where ", giving "Where (Screening_Type = 'Drug') And
        ' School_No = 5 ...". If it has only "Order By", a new Where clause goes in front of it.
        ' If it has neither, the clause is appended.
        Dim strSQL As String = AdjustSQL4Scrns(Me, "Drug")
        Dim p As Integer = strSQL.IndexOf("Where ", StringComparison.CurrentCultureIgnoreCase)
        If p = -1 Then
            p = strSQL.IndexOf("Order By ", StringComparison.CurrentCultureIgnoreCase)
            If p = -1 Then  ' neither "Where" nor "Order By" are present
                strSQL &= " Where Screening_Type = 'Drug'"
            Else
                strSQL = strSQL.Insert(p, "Where Screening_Type = 'Drug' ")
            End If
        Else
            ' "Where " is six characters long, so p now points just past the keyword and its
            ' space.
            p += 6          ' position of first char after "Where"
            strSQL = strSQL.Insert(p, "(Screening_Type = 'Drug') And ")
        End If
        RecordCount = Scrns.Load_col(strSQL)
        Scrns.RemoveDups()          ' remove multiple grade screening entries  on same day
        ' After RemoveDups the list may be shorter than the loaded count, and Detail_Format bounds
        ' its index by RecordCount, so the count is taken again from Scrns.
        RecordCount = Scrns.Count   ' the original RecordCount value is red herring

        If naTrace Then Logit.LogMulti("RptDrugDtl:Start - Selection='" & SelName & "'; Count=" & RecordCount.ToString)
        If RecordCount > 0 Then
            stdnts = New Students
            ' ReportData (type = GenericReport) is usually the Kids Students list/table.  However, in this case it
            '      could be the Kids Screenings list.  Depending on whether ReportData has been modified, is StudentScrnings
            '      not the Kids Students list.
            ' However, we'll use know that all Screening's have the same student, so we pass Screenings index 0.
            If useStudName Then
                Label8.Text = "Name"
            Else
                ' Passes the first screening's student and school; the code treats every row as
                ' belonging to that one student.
                Update_RevTbl(Scrns(0).Student_Key, -15, Scrns(0).School_No, ReportData)
            End If
            GrpHdr.Visible = True
        Else
            ' Leaving here also skips InitAllUsers, which is harmless because no rows will be
            ' formatted.
            GrpHdr.Visible = False      ' no records to show
            Exit Sub
        End If

        'Build table for GradeNameGet - add all staff name
        Call InitAllUsers()

    End Sub

    ' This procedure is called for each record in the Scrns table
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Dim screener1 As String
        Dim notesTxt As String

        Try
            ' Stops formatting rows beyond the de-duplicated list.
            If CurrentIndex >= RecordCount Then Exit Sub

            With Scrns(CurrentIndex)
                ' Get student's name or the screener's name. We'll default to screener's name.
                stdnts.Clear()
                ' The list is cleared first, so Count reflects only this student key.
                stdnts.Load_col("Student_Key = " & .Student_Key.ToString, False)
                If UseStudentName Then
                    ' The name is used only when exactly one student matches; zero or several
                    ' matches give "[Unknown]".
                    If 1 = stdnts.Count Then
                        screener1 = stdnts(0).FullName(False)      'specifically not Screener
                    Else
                        screener1 = "[Unknown]"
                    End If
                Else
                    If Scrns(CurrentIndex).Administered_By.Trim.Length = 0 Then
                        screener1 = ""
                    Else
                        ' The school number comes from the student record when one was found, and
                        ' otherwise from the screening.
                        screener1 = Get_Screener_Name(Scrns(CurrentIndex), If(stdnts.Count > 0, stdnts(0).School_No, .School_No), True)
                    End If
                End If
                txt_By.Text = screener1

                ' Disposition
                screener1 = ""
                ' Builds the disposition from the flags in a fixed order, separated by "/ ". For
                ' example, Completed and Referred together give "Complete/ Referred".
                If .Completed Then
                    If screener1.Length > 0 Then screener1 &= "/ "
                    screener1 &= "Complete"
                End If
                If .Referred Then
                    If screener1.Length > 0 Then screener1 &= "/ "
                    screener1 &= "Referred"
                End If
                If .Under_Care.Trim.Length > 0 Then
                    If screener1.Length > 0 Then screener1 &= "/ "
                    screener1 &= .Under_Care
                    ' Completes "Ref. Not Exa" to "Ref. Not Exam"; the match ignores case.
                    If .Under_Care = "Ref. Not Exa" Then screener1 &= "m"
                End If
                txt_Disp.Text = screener1

                ' Date
                If .Screening_Date < #1/3/1900# Then
                    lbl_Date.Text = ""
                Else
                    lbl_Date.Text = .Screening_Date.ToString("M/dd/yy")
                End If

                ' Measure
                txt_BP.Text = .ExtraInfo.Trim

                ' Result
                lbl_Result.Text = .Result.Trim

                ' Notes
                ' Start with "Time" in Condition field, else clear
                If .Condition > "0" Then
                    notesTxt = "Time: " & FmtTime(ParseInt(.Condition, 0)) & CRLF
                Else
                    notesTxt = ""
                End If

                ' Append parent notified?
                If .Screening_Measure.ToUpper.StartsWith("NONE") Then
                    notesTxt &= "Parent was not notified"
                Else
                    notesTxt &= "Parent was notified"
                End If

                ' Now add "Fail" and finally strip out the *[id]* text that contains check list items
                If .Result = "Fail" Then
                    screener1 = "[Fail] "
                Else
                    screener1 = ""
                End If
                ' The "[Fail] " prefix goes on its own line ahead of the notes after starred items
                ' are removed. When there are no notes, the prefix still appears alone whenever
                ' the result is Fail.
                If .Notes.Trim.Length > 0 Then
                    notesTxt = notesTxt & CRLF & screener1 & RemoveStarredText(.Notes.Trim).Trim
                ElseIf screener1.Length > 0 Then
                    notesTxt = notesTxt & CRLF & screener1
                End If
                txt_Notes.Text = notesTxt
            End With

        Catch ex As Exception
            ' Any error while formatting a row is passed to Err_Hndler together with the report's
            ' user-cancelled flag.
            Err_Hndler(ex, ReportData.UserCancelled, "RptDrugDtl:Detail")
        End Try

    End Sub

End Class
