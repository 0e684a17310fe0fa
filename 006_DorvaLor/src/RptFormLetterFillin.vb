' Builds one form letter per distinct student from the body text in ReportData, filling its
' bookmarks with that student's data. ReportStart runs first and picks a mode from markers in the
' body text or from the report name: an immunization list through a subreport, screening data that
' needs a date, a vaccine-date notice, or plain text. It also creates the student collection and
' the vaccine code list that Detail_Format reads. Detail_Format then handles each data row. It
' skips repeated Student_Key values, loads the student, splits or fills the text into the two rich
' text boxes, and records the letter in a review table.
Option Compare Text
Option Strict On
Option Explicit On

Imports NAV4_DBAcc
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptFormLetterFillin
    Inherits NABaseRpt

#Region " ActiveReports Designer generated code "

    ''' <summary>
    ''' The designer layout is built entirely in InitializeComponent; the subreport is left empty
    ''' there and is only attached in ReportStart.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the ActiveReports Designer.
        InitializeComponent()

    End Sub

    'ActiveReports overrides dispose to clean up the 
    'component list. Do not modify it.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the designer component container only on an explicit dispose, then always lets
        ' the base report dispose itself.
        If disposing Then
            If Not (ARcomponents Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptFormLetterFillin))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.ImmunzDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.rtb_UpperText = New GrapeCity.ActiveReports.SectionReportModel.RichTextBox()
        Me.rtb_LowerText = New GrapeCity.ActiveReports.SectionReportModel.RichTextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7604167!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.ImmunzDtl, Me.rtb_UpperText, Me.rtb_LowerText})
        Me.Detail.Height = 1.510417!
        Me.Detail.Name = "Detail"
        '
        'ImmunzDtl
        '
        Me.ImmunzDtl.Border.BottomColor = System.Drawing.Color.Black
        Me.ImmunzDtl.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.ImmunzDtl.Border.LeftColor = System.Drawing.Color.Black
        Me.ImmunzDtl.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.ImmunzDtl.Border.RightColor = System.Drawing.Color.Black
        Me.ImmunzDtl.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.ImmunzDtl.Border.TopColor = System.Drawing.Color.Black
        Me.ImmunzDtl.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.ImmunzDtl.CloseBorder = False
        Me.ImmunzDtl.Height = 0.1875!
        Me.ImmunzDtl.Left = 0.0625!
        Me.ImmunzDtl.Name = "ImmunzDtl"
        Me.ImmunzDtl.Report = Nothing
        Me.ImmunzDtl.Top = 0.6875!
        Me.ImmunzDtl.Width = 7.375!
        '
        'rtb_UpperText
        '
        Me.rtb_UpperText.AutoReplaceFields = True
        Me.rtb_UpperText.BackColor = System.Drawing.Color.Transparent
        Me.rtb_UpperText.Border.BottomColor = System.Drawing.Color.Black
        Me.rtb_UpperText.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_UpperText.Border.LeftColor = System.Drawing.Color.Black
        Me.rtb_UpperText.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_UpperText.Border.RightColor = System.Drawing.Color.Black
        Me.rtb_UpperText.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_UpperText.Border.TopColor = System.Drawing.Color.Black
        Me.rtb_UpperText.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_UpperText.CanShrink = True
        Me.rtb_UpperText.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.rtb_UpperText.ForeColor = System.Drawing.Color.Black
        Me.rtb_UpperText.Height = 0.5!
        Me.rtb_UpperText.Left = 0.0625!
        Me.rtb_UpperText.Name = "rtb_UpperText"
        Me.rtb_UpperText.RTF = resources.GetString("rtb_UpperText.RTF")
        Me.rtb_UpperText.Top = 0.0625!
        Me.rtb_UpperText.Width = 7.375!
        '
        'rtb_LowerText
        '
        Me.rtb_LowerText.AutoReplaceFields = True
        Me.rtb_LowerText.BackColor = System.Drawing.Color.Transparent
        Me.rtb_LowerText.Border.BottomColor = System.Drawing.Color.Black
        Me.rtb_LowerText.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_LowerText.Border.LeftColor = System.Drawing.Color.Black
        Me.rtb_LowerText.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_LowerText.Border.RightColor = System.Drawing.Color.Black
        Me.rtb_LowerText.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_LowerText.Border.TopColor = System.Drawing.Color.Black
        Me.rtb_LowerText.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.rtb_LowerText.CanShrink = True
        Me.rtb_LowerText.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.rtb_LowerText.ForeColor = System.Drawing.Color.Black
        Me.rtb_LowerText.Height = 0.5!
        Me.rtb_LowerText.Left = 0.0625!
        Me.rtb_LowerText.Name = "rtb_LowerText"
        Me.rtb_LowerText.RTF = resources.GetString("rtb_LowerText.RTF")
        Me.rtb_LowerText.Top = 0.9375!
        Me.rtb_LowerText.Width = 7.375!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        '
        'RptFormLetterFillin
        '
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.25!
        Me.PageSettings.Margins.Top = 0.75!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norm" &
                    "al; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: i" &
                    "talic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    ''' <summary>
    ''' The subreport sits between the two text boxes (upper box at 0.0625 with height 0.5,
    ''' subreport at 0.6875, lower box at 0.9375), so an immunization list prints between the text
    ''' before its marker and the text after it.
    ''' </summary>
    Friend WithEvents ImmunzDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents rtb_UpperText As GrapeCity.ActiveReports.SectionReportModel.RichTextBox
    Friend WithEvents rtb_LowerText As GrapeCity.ActiveReports.SectionReportModel.RichTextBox

#End Region

    ''' <summary>
    ''' Only created in mode 1, where Detail_Format passes each student's filter to it through Tag.
    ''' </summary>
    Dim rpt As RptImmunzDtl
    ''' <summary>
    ''' Defaults to today. It is copied to the subreport in ReportStart and sets the five-year
    ''' cutoff used when vaccine dates are summarized.
    ''' </summary>
    Dim asofDate As Date = Date.Today
    Dim studs As Students
    ''' <summary>
    ''' Vaccine codes from Get_AssociatedVaccines(1022). Only immunizations whose code is in this
    ''' list are kept when the vaccine date text is built.
    ''' </summary>
    Dim immVax As ObjectModel.Collection(Of Short)
    ''' <summary>
    ''' 0 = plain letter, 1 = immunization list subreport, 2 = screening data, 3 = ImmMCV4Notc
    ''' vaccine dates.
    ''' </summary>
    Dim rptType As Integer

    ''' <summary>
    ''' Must be set before the report starts, because ReportStart copies the value into the
    ''' subreport.
    ''' </summary>
    Public Property As_of_Date() As Date
        Get
            Return asofDate
        End Get
        Set(ByVal Value As Date)
            asofDate = Value
        End Set
    End Property

    Private Sub RptFormLetterFillin_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        Try
            ShowRecordCount = False
            '== Determine if IMMUNIZATIONS list is requested.
            immVax = ImmVaccine.Get_AssociatedVaccines(1022)

            Dim fn As String
            Dim s As String = ReportData.BodyText
            ' The marker test is case-insensitive because of ToLower. The ElseIf order means a
            ' body that holds both markers is treated as an immunization list.
            If s.ToLower.Contains("<immunizationslist>") Then
                rptType = 1
                rtb_LowerText.Visible = False
                ' The requirement data is loaded from a file only when a file name comes back for
                ' the school's state; otherwise the new ImmRex stays as created.
                RptStuf.ImmReqs = New ImmRex
                fn = Share_Rpts.Get_ImmReqs_FN(RptStuf.Lcl_School.State)
                If fn.Length > 0 Then
                    RptStuf.ImmReqs.FromFile(fn)
                End If
                '== Use subreport to produce the list of immunizations
                rpt = New RptImmunzDtl
                rpt.ReportData = ReportData
                rpt.As_of_Date = asofDate
                ImmunzDtl.Report = rpt
            ElseIf s.ToLower.Contains("<screeningdata>") Then
                rptType = 2
                '== Did the user enter a valid screening date in the NameAddr property?
                fn = ReportData.NameAddr.Trim
                ' Collapses both tests into one sentinel value: an empty NameAddr or one that does
                ' not parse as a date stays unequal to it and cancels the report.
                If fn.Length > 0 AndAlso IsDate(fn) Then
                    fn = "OK|to|Process"
                End If
                If fn <> "OK|to|Process" Then
                    '== Abort the report
                    fn = "Insufficient screening data to generate this report." & RptStuf.CRLF
                    fn &= "For this type of form letter a screening date must be provided."
                    SharedFns.ShowMsg(fn, "Error in Report Generation")
                    RptStuf.CancelAR(Me)
                    Exit Sub
                End If
                ImmunzDtl.Report = Nothing
            ElseIf ReportData.ReportName = "ImmMCV4Notc" Then
                rptType = 3
                ImmunzDtl.Report = Nothing
            Else
                rptType = 0
                ImmunzDtl.Report = Nothing
            End If

            ' Created only after the mode is chosen, so a cancelled screening run exits before
            ' this point.
            studs = New Students

        Catch ex As Exception
            ' Any failure in mode selection goes to the shared handler along with the user-cancel
            ' flag.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptFormLetterFillin:ReportStart")
        End Try

    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Static locals keep their values between Format calls on this report instance. rec_ct
        ' counts every row that reaches the end, including duplicates and skipped students.
        Static rec_ct As Integer
        Static report_keys As List(Of Integer)
        Dim studCt As Integer
        Dim iPar As Integer
        Dim sWhere As String
        Dim ls As String
        Dim s As String
        Dim i As Integer

        Try
            ' With no current data row, nothing is laid out and rec_ct is not advanced.
            If dr Is Nothing Then Exit Sub

            If rec_ct = 0 Then
                report_keys = New List(Of Integer)
            End If

            '== See if this student has already been printed
            i = GenDB.drInt(dr, "Student_Key")
            ' A repeated Student_Key gets no page break and only NextRecord, so no
            ' second letter is laid out for it.
            If report_keys.Contains(i) Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.None
            Else
                report_keys.Add(i)

                ' The same filter text is later handed to the subreport through rpt.Tag in mode 1.
                sWhere = "Student_Key = " & i.ToString
                studs.Clear()
                studCt = studs.Load_col(sWhere, False)

                ' Only an exact single match gets a letter and a review-table entry. Zero or
                ' several matches are skipped.
                If studCt = 1 Then
                    ' rec_ct counts every earlier row, not only printed letters. If the first row
                    ' was skipped, the first printed letter still gets a page break before it.
                    If rec_ct > 0 Then Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.Before
                    ' Prints this section for the student and then moves to the next data row.
                    LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

                    ls = ReportData.BodyText
                    Select Case rptType

                        Case 1
                            '== report contains student immunizations; need to insert list into report text.
                            If ls.Contains("<VaccineDates>") Then
                                Dim imms As New Immunizations
                                imms.Get_Immuns(i)
                                s = ""
                                For n As Integer = imms.Count - 1 To 0 Step -1
                                    Dim immn As Immunization = imms.Item(n)
                                    If immVax.Contains(immn.Immuniz_Code) AndAlso immn.Immunized_On > #1/1/1970# Then
                                        If s.Length > 0 Then s &= ", "
                                        s &= immn.Immunized_On.ToString("MM/dd/yy")
                                    Else
                                        imms.RemoveAt(n)
                                    End If
                                Next
                                If imms.Count = 0 Then
                                    s = "[None]"
                                ElseIf imms.Item(0).Exemption.Trim.Length > 0 Then
                                    s = "[" & imms.Item(0).Exemption.Trim & " exemption] - No vaccines required"
                                ElseIf imms.Item(imms.Count - 1).Immunized_On > asofDate.AddYears(-5) Then
                                    s &= " - No more vaccines required"
                                End If
                                ls = Share_Rpts.ReplaceString(ls, "<VaccineDates>", s)
                            End If
                            ' Replaces the student bookmarks after the vaccine dates, so the
                            ' student fields are filled in every mode 1 letter.
                            ls = Share_Rpts.ReplaceBookmarks(ls, studs(0))

                            '== See if the report has an embedded <ImmunizationList> bookmark.
                            studCt = ls.IndexOf("<ImmunizationsList>", StringComparison.OrdinalIgnoreCase)  ' "RichTextBox.Find" does not return ambedded bookmarks
                            'NOTE: the text inserted in the report body can include RTF formatting.
                            If studCt = -1 Then
                                Try
                                    ' If the text is not valid RTF, the assignment throws and the
                                    ' raw string is shown as plain text.
                                    rtb_UpperText.RTF = ls
                                Catch ex As Exception
                                    rtb_UpperText.Text = ls
                                End Try
                                rtb_LowerText.Text = ""
                            Else
                                rtb_LowerText.Visible = True
                                Try
                                    ' Cutting the RTF at the marker can leave unbalanced braces.
                                    ' That failure falls back to plain text.
                                    rtb_UpperText.RTF = ls.Substring(0, studCt)
                                Catch ex As Exception
                                    rtb_UpperText.Text = ls.Substring(0, studCt)
                                End Try
                                Try
                                    ' The lower box gets everything up to the first "\par"
                                    ' followed by the text after the marker. For "{\rtf1 hdr\par
                                    ' A<ImmunizationsList>B}" this gives "{\rtf1 hdr" + "B}", so
                                    ' the tail keeps the document header.
                                    iPar = ls.IndexOf("\par")
                                    If iPar > -1 Then
                                        rtb_LowerText.RTF = ls.Substring(0, iPar) & ls.Substring(studCt + 19)
                                    Else
                                        rtb_LowerText.RTF = ls.Substring(studCt + 19)
                                    End If
                                Catch ex As Exception
                                    rtb_LowerText.Text = ls.Substring(studCt + 19)
                                End Try
                            End If

                            ' The subreport reads this filter to list only the current student's
                            ' immunizations.
                            rpt.Tag = sWhere

                            If ls.Contains("<VaccineDates>") Then
                                Dim imms As New Immunizations
                                imms.Get_Immuns(i)
                                s = ""
                                For n As Integer = imms.Count - 1 To 0 Step -1
                                    Dim immn As Immunization = imms.Item(n)
                                    If immVax.Contains(immn.Immuniz_Code) AndAlso immn.Immunized_On > #1/1/1970# Then
                                        If s.Length > 0 Then s &= ", "
                                        s &= immn.Immunized_On.ToString("MM/dd/yy")
                                    Else
                                        imms.RemoveAt(n)
                                    End If
                                Next
                                If imms.Count = 0 Then
                                    s = "[None]"
                                ElseIf imms.Item(0).Exemption.Trim.Length > 0 Then
                                    s = "[" & imms.Item(0).Exemption.Trim & " exemption] - No vaccines required"
                                ElseIf imms.Item(imms.Count - 1).Immunized_On > asofDate.AddYears(-5) Then
                                    s &= " - No more vaccines required"
                                End If
                                ls = Share_Rpts.ReplaceString(ls, "<VaccineDates>", s)
                            End If

                        Case 2
                            ' Collapses the subreport and the lower box and sizes Detail to the
                            ' upper box, so only the filled letter text takes space.
                            ImmunzDtl.Visible = False
                            ImmunzDtl.Height = 0
                            '== replace student and subreport data in the report text
                            sWhere = ReportData.SubReportNo.ToString
                            ' ReplaceBookmarks function handles "<ScreeningData : /> or <ScreeningData> </ScreeningData>  text
                            ls = Share_Rpts.ReplaceBookmarks(ls, studs(0), sWhere)

                            Try
                                rtb_UpperText.RTF = ls
                            Catch ex As Exception
                                rtb_UpperText.Text = ls
                            End Try
                            rtb_LowerText.Text = ""
                            rtb_LowerText.Visible = False
                            rtb_LowerText.Height = 0
                            Detail.Height = rtb_UpperText.Height

                        Case 3
                            ' Unlike mode 1, the vaccine date text is built whether or not the
                            ' body holds <VaccineDates>. The same filter and summary rules apply.
                            Dim imms As New Immunizations
                            imms.Get_Immuns(i)
                            s = ""
                            For n As Integer = imms.Count - 1 To 0 Step -1
                                Dim immn As Immunization = imms.Item(n)
                                If immVax.Contains(immn.Immuniz_Code) AndAlso immn.Immunized_On > #1/1/1970# Then
                                    If s.Length > 0 Then s &= ", "
                                    s &= immn.Immunized_On.ToString("MM/dd/yy")
                                Else
                                    imms.RemoveAt(n)
                                End If
                            Next
                            If imms.Count = 0 Then
                                s = "[None]"
                            ElseIf imms.Item(0).Exemption.Trim.Length > 0 Then
                                s = "[" & imms.Item(0).Exemption.Trim & " exemption] - No vaccines required"
                            ElseIf imms.Item(imms.Count - 1).Immunized_On > asofDate.AddYears(-5) Then
                                s &= " - No more vaccines required"
                            End If
                            ls = Share_Rpts.ReplaceString(ls, "<VaccineDates>", s)
                            '== Fall thru to RptType = 0 processing
                            GoTo default_NoSubReports
                        Case Else
' Reached directly for mode 0 and by GoTo from mode 3.
default_NoSubReports:
                            '== Get rid of the subreport(s) in the report layout
                            ImmunzDtl.Visible = False
                            ImmunzDtl.Height = 0
                            '== replace student and subreport data in the report text
                            ls = Share_Rpts.ReplaceBookmarks(ls, studs(0))

                            Try
                                rtb_UpperText.RTF = ls
                            Catch ex As Exception
                                rtb_UpperText.Text = ls
                            End Try
                            rtb_LowerText.Text = ""
                            rtb_LowerText.Visible = False
                            rtb_LowerText.Height = 0

                            Detail.Height = rtb_UpperText.Height

                            If rptType = 1 Then rpt.Tag = sWhere
                    End Select

                    '== record that the student's letter has been printed
                    Share_Rpts.Update_RevTbl(i, ReportData.ReviewType, studs(0).School_No, ReportData)
                Else
                    ' No section is printed; the row is only advanced past.
                    LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                End If
            End If

            ' Not reached when dr is Nothing or when an exception is thrown earlier in the Try.
            rec_ct += 1
        Catch ex As Exception
            ' Layout errors go to the shared handler, tagged with this method's name.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptFormLetterFillin:Detail")
        End Try

    End Sub
End Class
