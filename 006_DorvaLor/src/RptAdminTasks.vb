Imports NAV4_DBAcc
Imports GrapeCity.ActiveReports
Imports DorvaLor.Share_Rpts

''' <summary>
''' Builds a portrait page layout with a page header of column labels over a rule and a two-line
''' detail band, and fills that band from the current data row in the Format handler. Each row's
''' student key and visit number form a key. A repeated key skips its row, so each visit prints once
''' per report instance. For a printed row, the handler turns the date, times, descriptions, notes
''' and interventions into display text, and any exception goes to a shared error handler.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptAdminTasks
    Inherits NABaseRpt

    ''' <summary>
    ''' The sections and controls only exist after InitializeComponent runs, so the Format handler
    ''' relies on this constructor having finished.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' Releases the designer container only on an explicit dispose, then always lets the base
    ''' report release its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not ARcomponents Is Nothing Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptAdminTasks))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Date = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Duration = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Description = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Started = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_NicNoc = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Duration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Description, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Started, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_NicNoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lin_Header2, Me.lbl_Hdr2, Me.lbl_Hdr4, Me.lbl_Hdr6})
        Me.PageHeader.Height = 1.0!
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
        Me.lbl_Hdr1.Style = "text-align: center; "
        Me.lbl_Hdr1.Text = "Date"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 0.6875!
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
        Me.lin_Header2.Width = 6.375!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 6.4375!
        Me.lin_Header2.Y1 = 1.0!
        Me.lin_Header2.Y2 = 1.0!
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
        Me.lbl_Hdr2.Left = 0.8125!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "text-align: right; "
        Me.lbl_Hdr2.Text = "  Started"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 0.75!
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
        Me.lbl_Hdr4.Left = 1.625!
        Me.lbl_Hdr4.MultiLine = False
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = "text-align: center; "
        Me.lbl_Hdr4.Text = "  Duration"
        Me.lbl_Hdr4.Top = 0.8125!
        Me.lbl_Hdr4.Width = 1.0!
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
        Me.lbl_Hdr6.Left = 2.6875!
        Me.lbl_Hdr6.MultiLine = False
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center; "
        Me.lbl_Hdr6.Text = "Description"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 1.3125!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Date, Me.txt_Duration, Me.txt_Description, Me.txt_Started, Me.txt_NicNoc})
        Me.Detail.Height = 0.5!
        Me.Detail.Name = "Detail"
        '
        'txt_Date
        '
        Me.txt_Date.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Date.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Date.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Date.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Date.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Date.CanGrow = False
        Me.txt_Date.Height = 0.1875!
        Me.txt_Date.Left = 0.0625!
        Me.txt_Date.MultiLine = False
        Me.txt_Date.Name = "txt_Date"
        Me.txt_Date.Style = "text-align: center; "
        Me.txt_Date.Text = Nothing
        Me.txt_Date.Top = 0.0625!
        Me.txt_Date.Width = 0.6875!
        '
        'txt_Duration
        '
        Me.txt_Duration.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Duration.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Duration.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Duration.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Duration.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Duration.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Duration.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Duration.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Duration.CanGrow = False
        Me.txt_Duration.Height = 0.1875!
        Me.txt_Duration.Left = 1.625!
        Me.txt_Duration.MultiLine = False
        Me.txt_Duration.Name = "txt_Duration"
        Me.txt_Duration.Style = "text-align: center; "
        Me.txt_Duration.Text = Nothing
        Me.txt_Duration.Top = 0.0625!
        Me.txt_Duration.Width = 1.0!
        '
        'txt_Description
        '
        Me.txt_Description.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Description.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Description.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Description.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Description.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Description.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Description.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Description.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Description.CanShrink = True
        Me.txt_Description.Height = 0.1875!
        Me.txt_Description.Left = 2.6875!
        Me.txt_Description.Name = "txt_Description"
        Me.txt_Description.Style = ""
        Me.txt_Description.Text = Nothing
        Me.txt_Description.Top = 0.0625!
        Me.txt_Description.Width = 3.75!
        '
        'txt_Started
        '
        Me.txt_Started.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Started.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Started.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Started.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Started.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Started.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Started.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Started.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Started.CanGrow = False
        Me.txt_Started.Height = 0.1875!
        Me.txt_Started.Left = 0.8125!
        Me.txt_Started.MultiLine = False
        Me.txt_Started.Name = "txt_Started"
        Me.txt_Started.Style = "text-align: right; "
        Me.txt_Started.Text = Nothing
        Me.txt_Started.Top = 0.0625!
        Me.txt_Started.Width = 0.75!
        '
        'txt_NicNoc
        '
        Me.txt_NicNoc.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_NicNoc.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NicNoc.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_NicNoc.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NicNoc.Border.RightColor = System.Drawing.Color.Black
        Me.txt_NicNoc.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NicNoc.Border.TopColor = System.Drawing.Color.Black
        Me.txt_NicNoc.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_NicNoc.CanShrink = True
        Me.txt_NicNoc.Height = 0.1875!
        Me.txt_NicNoc.Left = 1.625!
        Me.txt_NicNoc.Name = "txt_NicNoc"
        Me.txt_NicNoc.Style = ""
        Me.txt_NicNoc.Text = Nothing
        Me.txt_NicNoc.Top = 0.3125!
        Me.txt_NicNoc.Width = 4.8125!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptAdminTasks
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
            "nt-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ",
            "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Duration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Description, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Started, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_NicNoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Each header label shares its Left and Width with the detail text box below it, for example
    ''' Date at 0.0625 and 0.6875, so moving one column means moving both.
    ''' </summary>
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents txt_Date As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Duration As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Description As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Started As GrapeCity.ActiveReports.SectionReportModel.TextBox
    ''' <summary>
    ''' The notes box sits on the band's second line at top 0.3125 and spans 1.625 to 6.4375, the
    ''' same right edge as the header rule.
    ''' </summary>
    Friend WithEvents txt_NicNoc As GrapeCity.ActiveReports.SectionReportModel.TextBox

    ''' <summary>
    ''' With no current row the handler returns without setting LayoutAction, leaving the section's
    ''' default layout behaviour in place.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Static, so keys seen on earlier Format calls for this report instance stay listed and
        ' are never cleared; this is what keeps each visit to one printout.
        Static checkList As New List(Of String)

        ' The visitKey variable is reused as scratch text for each field after the duplicate
        ' check, so its value changes meaning step by step.
        Dim visitKey As String
        Dim tmp1, tmp2 As Integer
        Dim TheDate As Date
        Dim singleLine As String

        Try
            If dr Is Nothing Then Return

            ' Key is student key and visit number, e.g. 42 and 3 give "42-3"; a null in either
            ' field reads as 0.
            visitKey = GenDB.drInt(dr, "Student_Key", 0).ToString & "-" & GenDB.drShrt(dr, "Visit_No", 0).ToString

            ' A repeated visit only sets NextRecord, so the duplicate row is skipped without
            ' printing.
            If checkList.Contains(visitKey) Then
                Me.LayoutAction = LayoutAction.NextRecord
            Else
                checkList.Add(visitKey)
                ' Only this branch prints and advances the layout, so CurrentRecord counts printed
                ' visits and not rows read.
                Me.LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
                CurrentRecord += 1

                ' Any date up to 1/3/1900, including the 1/1/1900 given for null, prints as blank.
                TheDate = GenDB.drDat(dr, "Visit_Date", #1/1/1900#)  ' returns 1/1/1900 if null
                If TheDate > #1/3/1900# Then
                    visitKey = TheDate.ToString("MM/dd/yy")
                Else
                    visitKey = ""
                End If
                txt_Date.Text = visitKey

                tmp1 = GenDB.drShrt(dr, "Time_In", 0)
                tmp2 = GenDB.drShrt(dr, "Time_Out", 0)
                ' Start and duration are shown only when both times are positive; otherwise both
                ' stay blank.
                If tmp1 > 0 AndAlso tmp2 > 0 Then
                    visitKey = SharedFns.FmtTime(tmp1)
                    ' The variable tmp1 is overwritten with the elapsed value between the in and
                    ' out times, and only that result is formatted as hours and minutes.
                    tmp1 = Share_Rpts.Elapsed_Time(tmp1, tmp2)
                    singleLine = RptStuf.fmt_HrsMins(tmp1)
                Else
                    visitKey = ""
                    singleLine = ""
                End If
                txt_Started.Text = visitKey
                txt_Duration.Text = singleLine

                visitKey = GenDB.drStr(dr, "Student_Explanation")
                singleLine = GenDB.drStr(dr, "ShortDescrip")
                ' A trailing comma on the explanation is dropped before it is joined after the
                ' short description.
                If visitKey.EndsWith(",", StringComparison.InvariantCultureIgnoreCase) Then visitKey = visitKey.Substring(0, visitKey.Length - 1)
                ' Both parts give "short explanation", only the short description gives itself,
                ' only the explanation stays unchanged, and neither gives an empty string.
                If singleLine.Length > 0 AndAlso visitKey.Length > 0 Then
                    visitKey = singleLine & " " & visitKey
                ElseIf singleLine.Length > 0 Then
                    visitKey = singleLine
                End If
                ' Administrators get a "[key-admitted by] " prefix.
                If RptStuf.NA_Globals.IsAdministrator Then
                    ' The student key is read again with the same default of 0, so a null key
                    ' shows as "[0-...".
                    visitKey = "[" & GenDB.drInt(dr, "Student_Key", 0).ToString & "-" & GenDB.drStr(dr, "Admitted_by") & "] " & visitKey
                End If
                txt_Description.Text = visitKey

                ' Starred text is removed from the notes, and interventions go on a new line only
                ' when both parts have text.
                visitKey = Share_Rpts.RemoveStarredText(GenDB.drStr(dr, "Notes")).Trim
                singleLine = GenDB.drStr(dr, "Interventions")
                ' Notes alone are kept as trimmed, and with neither part the box is set to an
                ' empty string.
                If visitKey.Length > 0 AndAlso singleLine.Length > 0 Then
                    visitKey &= RptStuf.CRLF & singleLine
                ElseIf singleLine.Length > 0 Then
                    visitKey = singleLine
                End If
                txt_NicNoc.Text = visitKey

            End If

        Catch ex As Exception
            ' Any failure goes to the shared report handler, tagged with this report and section.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptAdminTasks:Detail")
        End Try
    End Sub


    '---------------------------------------------------------------------------


End Class
