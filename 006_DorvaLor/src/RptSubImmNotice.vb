' Builds the immunization notice subreport for one student. ReportStart creates the collections
' and puts the nurse designation into the footer text. DataInitialize loads notice records through
' the report's SQL and uses only the first one. Its additional text becomes the RTF message, with
' bookmarks filled from the student. Its immunization string becomes name/due-date pairs in
' prt_lst, and RecordCount is set to the number of pairs. Detail_Format then prints one pair per
' detail row. Option Compare Text makes VB string operators such as = case-insensitive, but not
' .NET methods like Contains or Replace.
Option Compare Text

Imports NAV4_DBAcc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptSubImmNotice
    Inherits NABaseSubRpt

    'Report overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Active Reports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RptSubImmNotice))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.lbl_ImmName = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StdTxt2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_DueDate = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StdTxt3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Lin_ImmOn = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.GrpHdr = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.lbl_StdTxt1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.GrpFtr = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.lbl_StdTxt4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Ftr = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.rtb_MsgText = New GrapeCity.ActiveReports.SectionReportModel.RichTextBox()
        CType(Me.lbl_ImmName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StdTxt2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DueDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StdTxt3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StdTxt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StdTxt4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Ftr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_ImmName, Me.lbl_StdTxt2, Me.lbl_DueDate, Me.lbl_StdTxt3, Me.Lin_ImmOn})
        Me.Detail.Height = 0.3020833!
        Me.Detail.Name = "Detail"
        '
        'lbl_ImmName
        '
        Me.lbl_ImmName.Height = 0.1875!
        Me.lbl_ImmName.HyperLink = Nothing
        Me.lbl_ImmName.Left = 0.5520833!
        Me.lbl_ImmName.MultiLine = False
        Me.lbl_ImmName.Name = "lbl_ImmName"
        Me.lbl_ImmName.Style = ""
        Me.lbl_ImmName.Text = Nothing
        Me.lbl_ImmName.Top = 0.0625!
        Me.lbl_ImmName.Width = 1.5!
        '
        'lbl_StdTxt2
        '
        Me.lbl_StdTxt2.Height = 0.1875!
        Me.lbl_StdTxt2.HyperLink = Nothing
        Me.lbl_StdTxt2.Left = 2.125!
        Me.lbl_StdTxt2.Name = "lbl_StdTxt2"
        Me.lbl_StdTxt2.Style = "text-align: center"
        Me.lbl_StdTxt2.Text = "due by"
        Me.lbl_StdTxt2.Top = 0.0625!
        Me.lbl_StdTxt2.Width = 0.6875!
        '
        'lbl_DueDate
        '
        Me.lbl_DueDate.Height = 0.1875!
        Me.lbl_DueDate.HyperLink = Nothing
        Me.lbl_DueDate.Left = 2.8125!
        Me.lbl_DueDate.MultiLine = False
        Me.lbl_DueDate.Name = "lbl_DueDate"
        Me.lbl_DueDate.Style = "text-align: right; text-decoration: underline"
        Me.lbl_DueDate.Text = Nothing
        Me.lbl_DueDate.Top = 0.0625!
        Me.lbl_DueDate.Width = 0.9375!
        '
        'lbl_StdTxt3
        '
        Me.lbl_StdTxt3.Height = 0.1875!
        Me.lbl_StdTxt3.HyperLink = Nothing
        Me.lbl_StdTxt3.Left = 3.802083!
        Me.lbl_StdTxt3.Name = "lbl_StdTxt3"
        Me.lbl_StdTxt3.Style = "text-align: right"
        Me.lbl_StdTxt3.Text = "Immunized on:"
        Me.lbl_StdTxt3.Top = 0.0625!
        Me.lbl_StdTxt3.Width = 1.1875!
        '
        'Lin_ImmOn
        '
        Me.Lin_ImmOn.Height = 0!
        Me.Lin_ImmOn.Left = 5.052083!
        Me.Lin_ImmOn.LineWeight = 1.0!
        Me.Lin_ImmOn.Name = "Lin_ImmOn"
        Me.Lin_ImmOn.Top = 0.25!
        Me.Lin_ImmOn.Width = 1.3125!
        Me.Lin_ImmOn.X1 = 5.052083!
        Me.Lin_ImmOn.X2 = 6.364583!
        Me.Lin_ImmOn.Y1 = 0.25!
        Me.Lin_ImmOn.Y2 = 0.25!
        '
        'GrpHdr
        '
        Me.GrpHdr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_StdTxt1})
        Me.GrpHdr.Height = 0.5208332!
        Me.GrpHdr.Name = "GrpHdr"
        '
        'lbl_StdTxt1
        '
        Me.lbl_StdTxt1.Height = 0.375!
        Me.lbl_StdTxt1.HyperLink = Nothing
        Me.lbl_StdTxt1.Left = 0.0625!
        Me.lbl_StdTxt1.Name = "lbl_StdTxt1"
        Me.lbl_StdTxt1.Style = ""
        Me.lbl_StdTxt1.Text = "In order to meet the minimum requirements of the Immunization Laws of this state," &
    " this student needs the immunization(s) listed below:"
        Me.lbl_StdTxt1.Top = 0.0625!
        Me.lbl_StdTxt1.Width = 7.25!
        '
        'GrpFtr
        '
        Me.GrpFtr.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_StdTxt4, Me.Line2, Me.lbl_Ftr, Me.rtb_MsgText})
        Me.GrpFtr.Height = 2.78125!
        Me.GrpFtr.Name = "GrpFtr"
        '
        'lbl_StdTxt4
        '
        Me.lbl_StdTxt4.Height = 0.25!
        Me.lbl_StdTxt4.HyperLink = Nothing
        Me.lbl_StdTxt4.Left = 0.0!
        Me.lbl_StdTxt4.MultiLine = False
        Me.lbl_StdTxt4.Name = "lbl_StdTxt4"
        Me.lbl_StdTxt4.Style = "font-size: 14pt; font-weight: bold; text-align: center; text-decoration: underline" &
    ""
        Me.lbl_StdTxt4.Text = "Please return this entire form to the School Nurse."
        Me.lbl_StdTxt4.Top = 1.125!
        Me.lbl_StdTxt4.Width = 7.3125!
        '
        'Line2
        '
        Me.Line2.Height = 5.960464E-08!
        Me.Line2.Left = 0.125!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.812!
        Me.Line2.Width = 3.347!
        Me.Line2.X1 = 0.125!
        Me.Line2.X2 = 3.472!
        Me.Line2.Y1 = 0.812!
        Me.Line2.Y2 = 0.812!
        '
        'lbl_Ftr
        '
        Me.lbl_Ftr.Height = 0.1875!
        Me.lbl_Ftr.HyperLink = Nothing
        Me.lbl_Ftr.Left = 0.125!
        Me.lbl_Ftr.MultiLine = False
        Me.lbl_Ftr.Name = "lbl_Ftr"
        Me.lbl_Ftr.Style = "font-weight: bold; text-align: right"
        Me.lbl_Ftr.Text = "Physician Stamp or Health Department Stamp"
        Me.lbl_Ftr.Top = 0.8750001!
        Me.lbl_Ftr.Width = 3.1875!
        '
        'rtb_MsgText
        '
        Me.rtb_MsgText.AutoReplaceFields = True
        Me.rtb_MsgText.CanShrink = True
        Me.rtb_MsgText.Font = New GrapeCity.ActiveReports.Document.Drawing.Font("Arial", 10.0!)
        Me.rtb_MsgText.Height = 1.125!
        Me.rtb_MsgText.Left = 0!
        Me.rtb_MsgText.Name = "rtb_MsgText"
        Me.rtb_MsgText.RTF = resources.GetString("rtb_MsgText.RTF")
        Me.rtb_MsgText.Top = 1.5625!
        Me.rtb_MsgText.Width = 7.3125!
        '
        'RptSubImmNotice
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.375!
        Me.Sections.Add(Me.GrpHdr)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GrpFtr)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_ImmName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StdTxt2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DueDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StdTxt3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StdTxt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StdTxt4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Ftr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents lbl_ImmName As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StdTxt2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_DueDate As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StdTxt3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Lin_ImmOn As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents GrpHdr As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Friend WithEvents GrpFtr As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Friend WithEvents lbl_StdTxt4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents Line2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Ftr As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StdTxt1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents rtb_MsgText As GrapeCity.ActiveReports.SectionReportModel.RichTextBox

    ''' <summary>
    ''' Defaults to today's date. It feeds the grade and age calculations in AllReqdImms and
    ''' supplies the due date whenever none can be parsed.
    ''' </summary>
    Private asofDate As Date = Date.Today 'as of date
    Private studs As Students
    Private immnots As ImmuNots
    Private immnot As ImmuNotc
    ''' <summary>
    ''' Holds alternating entries: the immunization name, then its due-date text. Pair k therefore
    ''' sits at index 2k and 2k+1, which Detail_Format relies on.
    ''' </summary>
    Private prt_lst As List(Of String)
    Public Property As_of_Date As Date
        Get
            Return asofDate
        End Get
        Set(value As Date)
            asofDate = value
        End Set
    End Property

#Region "report events"
    Private Sub RptSubImmNotice_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Try
            studs = New Students
            immnots = New ImmuNots
            immnot = New ImmuNotc
            prt_lst = New List(Of String)

            Dim nurse As String = RptStuf.Get_NurseDesig()
            ' String.Replace is case-sensitive, so only the capitalized word "Nurse" is swapped. A
            ' designation "health aide" would print as "Health Aide".
            Me.lbl_StdTxt4.Text = Me.lbl_StdTxt4.Text.Replace("Nurse", StrConv(nurse, vbProperCase))
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubImmNotice:ReportStart")
        End Try

    End Sub

    Private Sub RptSubImmNotice_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        Dim n As Integer
        Dim p As Integer
        Dim i As Integer
        Dim wkstg As String = ""
        Dim val_lst() As String
        Dim D As Date
        Dim stu As Student = Nothing
        Try
            ' Clearing first keeps a repeated DataInitialize from adding records on top of earlier
            ' ones. Load_col returns the count that drives both the progress value and the n > 0
            ' check.
            immnots.Clear()
            n = immnots.Load_col(RptStuf.SQL_Stmt_Get(ReportData))

            ReportData.callingForm.Progress = n
            If n > 0 Then
                immnot = immnots(0)
                studs.Get_Students(immnot.Student_Key)
                'need at least one
                Try
                    wkstg = immnot.Additional_Text
                    ' The marker hides the stamp line, its label and the return-form notice. It
                    ' then moves the message up 0.85 inch into the freed space. The marker is
                    ' stripped before the text is rendered.
                    If wkstg.Contains("<RemoveText>") Then
                        Me.Line2.Visible = False
                        Me.lbl_Ftr.Visible = False
                        Me.lbl_StdTxt4.Visible = False
                        With Me.rtb_MsgText
                            .Top -= 0.85!
                        End With
                        wkstg = wkstg.Replace("<RemoveText>", "")
                    End If
                    ' A student is used only when exactly one was found. Otherwise an empty
                    ' Student is passed, so ReplaceBookmarks and AllReqdImms still get an object.
                    If 1 = studs.Count Then
                        'try tp set paragraph values from stud
                        stu = studs(0)
                    Else
                        stu = New Student
                    End If
                    wkstg = ReplaceBookmarks(wkstg, stu)
                    Me.rtb_MsgText.RTF = wkstg
                Catch ex As Exception
                    ' If bookmark replacement or the RTF assignment throws, the text as it stood
                    ' at that point is shown as plain text.
                    Me.rtb_MsgText.Text = wkstg
                End Try

                wkstg = immnot.Immunizations.Trim
                If wkstg.Length > 0 Then
                    'check for all required
                    If wkstg.StartsWith("998 ") Then
                        i = wkstg.IndexOf(";"c)
                        Dim dueStr As String
                        If i > 0 Then
                            'trailing date
                            dueStr = wkstg.Substring(3, i - 3) & ";"
                        Else
                            'else use run date as of date
                            dueStr = " " & asofDate.ToString("MM/dd/yy") & ";"
                        End If
                        wkstg = ""
                        Dim stuimms As List(Of Short) = AllReqdImms(stu)
                        For i = 0 To stuimms.Count - 1
                            wkstg &= stuimms(i).ToString & dueStr
                        Next
                    End If
                    ' The trailing semicolon leaves an empty last element, which the Length > 0
                    ' test skips.
                    val_lst = wkstg.Split(";"c)

                    For i = 0 To val_lst.GetUpperBound(0)
                        wkstg = val_lst(i)
                        If wkstg.Length > 0 Then
                            ' The number returned by first_num is used as the immunization code
                            ' for the name lookup.
                            p = CInt(first_num(wkstg))
                            prt_lst.Add(Immunz_All.Get_Name(CShort(p)))
                            ' When the text after the code does not parse as a date, the As_of_Date
                            ' value is printed instead.
                            Dim dueTxt As String = wkstg.Trim
                            ' If the entry has no space, IndexOf returns -1 and Substring(0) keeps
                            ' the whole entry. For example "12" is not a date, so the as-of date
                            ' is printed.
                            dueTxt = dueTxt.Substring(dueTxt.IndexOf(" "c) + 1).Trim
                            If IsDate(dueTxt) Then
                                D = CDate(dueTxt)
                                wkstg = " " & D.ToString("M/dd/yy") & " "
                            Else
                                wkstg = " " & asofDate.ToString("M/dd/yy") & " "
                            End If
                            prt_lst.Add(wkstg)
                        End If
                    Next
                End If
            End If

            ' Integer division gives the number of name/date pairs. For example, 6 entries make 3
            ' detail rows.
            Me.RecordCount = prt_lst.Count \ 2

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubImmNotice:DataInitialize")
        End Try
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        'fill in the fields
        Try
            ' This guard keeps a format pass beyond the last pair from indexing past the end of
            ' prt_lst.
            If Me.CurrentIndex < Me.RecordCount Then
                Me.lbl_ImmName.Text = prt_lst((Me.CurrentIndex * 2))
                Me.lbl_DueDate.Text = prt_lst((Me.CurrentIndex * 2) + 1)
            End If

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubImmNotice:Format")
        End Try
    End Sub

#End Region

#Region "methods"
    ''' <summary>
    ''' Walks every immunization marked Required that also has requirement data, and collects the
    ''' codes the student still needs. If ImmReqs is Nothing or empty, the result is an empty list,
    ''' so the "998" branch produces no rows.
    ''' </summary>
    Private Function AllReqdImms(ByRef studRec As Student) As List(Of Short)
        'returns Immuniz_Codes of all required vaccinations to meet requirements
        'returns those with Todate with Category 3 or 4 
        Dim i As Integer
        Dim p As Short
        Dim c As Integer
        Dim vacstr As String = ""
        Dim aVI As New List(Of Short)
        If ImmReqs IsNot Nothing AndAlso ImmReqs.Count > 0 Then
            For i = 0 To Immunz_All.Count - 1
                If Immunz_All(i).Required Then
                    p = Immunz_All(i).Immuniz_Code
                    If ImmReqs.Has_Reqs(p) Then
                        With ImmReqs.Get_Reqs(p)
                            ' Because of Option Compare Text, this comparison also matches "or" or
                            ' "Or".
                            If Lcl_School.State = "OR" Then
                                'If state require modified table for compliance
                                'We are not passing in the corrected Numdoses value, that is calculated within the function
                                c = Det_OR_Imm_Category(studRec.Immunz, p,
                                                        studRec.Date_of_Birth, studRec.Enrolled, Calc_Grade(CInt(studRec.Yr_Started_K), asofDate), Calc_Age(studRec.Date_of_Birth, asofDate),
                                                         asofDate, vacstr)
                                Select Case c
                                    ' For this state, categories 3, 4 and 7 returned by
                                    ' Det_OR_Imm_Category mark the immunization as needed.
                                    Case 3, 4, 7
                                        aVI.Add(p)
                                End Select
                            Else
                                c = .Check_ImmSeries(studRec.Immunz, studRec.Gender, studRec.Date_of_Birth, Calc_Grade(CInt(studRec.Yr_Started_K), asofDate), asofDate)
                                'returns negative # if overdue By that many doses returns 0 if okay returns positive # if already satisfied 
                                'Category 3 or 4 
                                Select Case c
                                    ' Together with the next case, this adds the code for any
                                    ' negative result, meaning doses are overdue. Zero or positive
                                    ' results are skipped.
                                    Case -3 To -1
                                        aVI.Add(p)
                                    Case Is < -3
                                        aVI.Add(p)
                                End Select
                            End If
                        End With
                    End If
                End If
            Next
        End If
        Return aVI
    End Function

#End Region


End Class
