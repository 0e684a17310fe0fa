' Builds a one-section report whose body is the rich text held in ReportData.BodyText. When the
' sub-report number is 5, DataInitialize counts login rows in Lists, reads login ID and school
' from the reader and writes an RTF document with two listings. It then fetches one row so the
' report has a record to format. Detail_Format loads BodyText into the rich-text box. Option
' Compare Text makes the = and Like operators in this file compare strings without regard to case.
Option Compare Text

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel

Imports NAV4_DBAcc

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class RptJustText
    Inherits NABaseRpt

#Region "Report Help Notes"

    '1/22/19 - Add HTML File to Directory and 'Doc_Files' Collection of Project.

#End Region

    'DESIGNER-----------------------------------------------------------------
    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes the designer container only on an explicit dispose, then lets the base report
    ''' release its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptJustText))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.rtb_Text = New GrapeCity.ActiveReports.SectionReportModel.RichTextBox()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.75!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.rtb_Text})
        Me.Detail.Height = 0.6250001!
        Me.Detail.Name = "Detail"
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'rtb_Text
        '
        Me.rtb_Text.AutoReplaceFields = True
        Me.rtb_Text.BackColor = System.Drawing.Color.Transparent
        Me.rtb_Text.Border.BottomColor = System.Drawing.Color.Black
        Me.rtb_Text.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_Text.Border.LeftColor = System.Drawing.Color.Black
        Me.rtb_Text.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_Text.Border.RightColor = System.Drawing.Color.Black
        Me.rtb_Text.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_Text.Border.TopColor = System.Drawing.Color.Black
        Me.rtb_Text.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_Text.CanShrink = True
        Me.rtb_Text.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.rtb_Text.ForeColor = System.Drawing.Color.Black
        Me.rtb_Text.Height = 0.5!
        Me.rtb_Text.Left = 0.0625!
        Me.rtb_Text.Name = "rtb_Text"
        Me.rtb_Text.RTF = resources.GetString("rtb_Text.RTF")
        Me.rtb_Text.Top = 0.0625!
        Me.rtb_Text.Width = 7.375!
        '
        'RptJustText
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " &
            "font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: " &
            "italic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents rtb_Text As GrapeCity.ActiveReports.SectionReportModel.RichTextBox
    'DESIGNER END-------------------------------------------------------------


    Private Sub RptJustText_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart

        ShowRecordCount = False

    End Sub

    Private Sub RptJustText_DataInitialize(sender As Object, e As EventArgs) Handles MyBase.DataInitialize

        If ReportData.SubReportNo = 5 Then
            Try
                Dim strSQL As String
                Dim strWhereClause As String
                Dim strAns As String
                Dim intRecCnt As Integer
                Dim intWork As Integer
                Dim shtSchool As Short
                Dim astrData As String()
                Dim astrWork As String()
                Dim aintSort As Integer()

                'Load SQL logins.
                strSQL = "Select Count(*)"
                strSQL &= " From Lists"
                ' Login rows are the ones whose section name begins with '>'; that prefix is
                ' stripped from each ID further down.
                strSQL &= " Where Section_Name Like '>%'"
                strWhereClause = SQL_Stmt_Get(ReportData)
                If strWhereClause.Length > 0 Then
                    ' The count query reads Lists with no Std alias, so that qualifier is removed
                    ' from the shared filter.
                    strSQL &= " And " & strWhereClause.Replace("Std.", "")
                End If
                strAns = DB_Access.ScalarResult(NA_Globals.DBType, strSQL)
                intRecCnt = ParseInt(strAns, 0)

                ' With no logins, BodyText becomes a plain message; if assigning it as RTF throws,
                ' Detail_Format shows it as plain text.
                If intRecCnt = 0 Then
                    ReportData.BodyText = "No SQL Logins found"
                    Exit Sub
                End If

                ' All three arrays are sized from the count, so the read loop stops at that many
                ' rows to stay inside them.
                ReDim astrData(intRecCnt - 1)
                ReDim astrWork(intRecCnt - 1)
                ReDim aintSort(intRecCnt - 1)

                intWork = -1
                While dr.Read
                    intWork += 1
                    If intWork >= intRecCnt Then
                        Exit While
                    End If
                    shtSchool = CatchNullS(dr, 1)           'School.

                    strAns = shtSchool.ToString
                    ' School 999 prints as Archive; any other number is right-aligned in seven
                    ' characters, so 12 becomes five spaces then 12.
                    If strAns = "999" Then      'Remove clutter.
                        strAns = "Archive"
                    Else
                        strAns = strAns.PadLeft(7)
                    End If

                    strWhereClause = (CatchNullC(dr, 0)).Trim     'Login ID.
                    ' A one-character ID is kept as read; longer ones lose their first character,
                    ' so ">abc" becomes "abc".
                    If strWhereClause.Length > 1 Then
                        strWhereClause = strWhereClause.Substring(1)      'Remove prefex.
                    End If

                    ' Padding the ID to 19 characters lines up the School column, which works
                    ' because the body uses the monospaced Courier New font.
                    astrData(intWork) = strWhereClause.PadRight(19) & strAns
                    astrWork(intWork) = strAns & "   " & strWhereClause
                    Do_Events()
                End While
                DB_Access.CloseDataReader(dr)

                ' Only astrWork is handed to Sort_strs; the first listing prints astrData in read
                ' order.
                Sort_strs(astrWork, aintSort)

                strAns = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033\deflangfe1033{\fonttbl{\f0\fmodern\fprq1\fcharset0 " &
                    "Courier New;}{\f1\fswiss\fprq2\fcharset0 Arial;}}"
                strAns &= CRLF
                strAns &= "{\*\generator Msftedit 5.41.21.2508;}\viewkind4\uc1\pard\nowidctlpar\ul\b\f0\fs24\par"
                strAns &= CRLF
                strAns &= "SQL Login ID        School\ulnone\b0\par"
                strAns &= CRLF
                For intWork = 0 To intRecCnt - 1
                    strAns &= astrData(intWork) & " \par"
                    strAns &= CRLF
                Next
                ' \page starts the second listing, which leads with the school column, on a new
                ' page.
                strAns &= "\ul\b\page\par"
                strAns &= CRLF
                strAns &= " School   SQL Login ID    \ulnone\b0\par"
                strAns &= CRLF
                For intWork = 0 To intRecCnt - 1
                    strAns &= astrWork(intWork) & " \par"
                    strAns &= CRLF
                Next
                ' Switches back to Arial (font f1) at 10 points, since \fs counts half-points.
                strAns &= "\f1\fs20\par}"
                ReportData.BodyText = strAns

                ' Only one row is fetched; the listing itself already sits in BodyText.
                strSQL = "Select Top 1 Section_Name, School_No"
                strSQL &= " From Lists"
                ReportData.RetrieveData(1, strSQL)
                dr = ReportData.Recordset           'Must set the recordset here.

            Catch ex As Exception
                Err_Hndler(ex, ReportData.UserCancelled, "RptVisionSumry:DataInitialize")
            End Try
        End If

    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        Try
            ' If BodyText is not accepted as RTF, the catch shows the same string as plain text.
            rtb_Text.RTF = ReportData.BodyText
        Catch ex As Exception
            rtb_Text.Text = ReportData.BodyText
        End Try

    End Sub


End Class
