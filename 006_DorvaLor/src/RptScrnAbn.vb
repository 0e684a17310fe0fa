Option Compare Text
Imports AR = GrapeCity.ActiveReports
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.GenDB
''' <summary>
''' Lists only students whose screening row is judged abnormal. Each Format call either prints one
''' row or skips the record. Every printed row is also recorded for review.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptScrnAbn
    Inherits NABaseRpt

    ''' <summary>
    ''' Container disposed in Dispose when disposing is true; InitializeComponent never assigns it,
    ''' so it stays Nothing unless set elsewhere.
    ''' </summary>
    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    ''' <summary>
    ''' Static column headings in the page header. Each label shares its Left and Width with the
    ''' detail text box beneath it, so moving a column means moving both.
    ''' </summary>
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
    ''' <summary>
    ''' Detail text boxes. Detail_Format sets their Text only for rows it prints; skipped rows never
    ''' touch them.
    ''' </summary>
    Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Measure As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_StudentName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_TeacherName As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_ScrDate As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Referred As GrapeCity.ActiveReports.SectionReportModel.TextBox

    ''' <summary>
    ''' Set once in ReportStart and compared with 25 in Detail_Format to turn on collapsing of
    ''' repeated student and measure rows.
    ''' </summary>
    Private subrptno As Integer       '-- report number

    ''' <summary>
    ''' Frees ARcomponents only during an explicit dispose, then always lets the base report release
    ''' its own resources.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptScrnAbn))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.lbl_Hdr8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Measure = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_StudentName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_TeacherName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_ScrDate = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Referred = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Measure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_ScrDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lin_Header2, Me.lbl_Hdr8})
        Me.PageHeader.Height = 1.135417!
        Me.PageHeader.Name = "PageHeader"
        '
        'lbl_Hdr1
        '
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.HyperLink = Nothing
        Me.lbl_Hdr1.Left = 1.8125!
        Me.lbl_Hdr1.MultiLine = False
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "text-align: center"
        Me.lbl_Hdr1.Text = "Grade"
        Me.lbl_Hdr1.Top = 0.9375!
        Me.lbl_Hdr1.Width = 0.4375!
        '
        'lbl_Hdr2
        '
        Me.lbl_Hdr2.Height = 0.1875!
        Me.lbl_Hdr2.HyperLink = Nothing
        Me.lbl_Hdr2.Left = 0.0625!
        Me.lbl_Hdr2.MultiLine = False
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = ""
        Me.lbl_Hdr2.Text = "  Name / ID / DOB"
        Me.lbl_Hdr2.Top = 0.9375!
        Me.lbl_Hdr2.Width = 1.625!
        '
        'lbl_Hdr3
        '
        Me.lbl_Hdr3.Height = 0.1875!
        Me.lbl_Hdr3.HyperLink = Nothing
        Me.lbl_Hdr3.Left = 2.3125!
        Me.lbl_Hdr3.MultiLine = False
        Me.lbl_Hdr3.Name = "lbl_Hdr3"
        Me.lbl_Hdr3.Style = ""
        Me.lbl_Hdr3.Text = "  Teacher"
        Me.lbl_Hdr3.Top = 0.9375!
        Me.lbl_Hdr3.Width = 1.3125!
        '
        'lbl_Hdr4
        '
        Me.lbl_Hdr4.Height = 0.1875!
        Me.lbl_Hdr4.HyperLink = Nothing
        Me.lbl_Hdr4.Left = 3.75!
        Me.lbl_Hdr4.MultiLine = False
        Me.lbl_Hdr4.Name = "lbl_Hdr4"
        Me.lbl_Hdr4.Style = ""
        Me.lbl_Hdr4.Text = "M/F"
        Me.lbl_Hdr4.Top = 0.9375!
        Me.lbl_Hdr4.Width = 0.3125!
        '
        'lbl_Hdr6
        '
        Me.lbl_Hdr6.Height = 0.3125!
        Me.lbl_Hdr6.HyperLink = Nothing
        Me.lbl_Hdr6.Left = 4.125!
        Me.lbl_Hdr6.Name = "lbl_Hdr6"
        Me.lbl_Hdr6.Style = "text-align: center"
        Me.lbl_Hdr6.Text = "Screening Date"
        Me.lbl_Hdr6.Top = 0.8125!
        Me.lbl_Hdr6.Width = 0.6875!
        '
        'lbl_Hdr7
        '
        Me.lbl_Hdr7.Height = 0.1875!
        Me.lbl_Hdr7.HyperLink = Nothing
        Me.lbl_Hdr7.Left = 4.875!
        Me.lbl_Hdr7.Name = "lbl_Hdr7"
        Me.lbl_Hdr7.Style = "text-align: center"
        Me.lbl_Hdr7.Text = "Measured"
        Me.lbl_Hdr7.Top = 0.9375!
        Me.lbl_Hdr7.Width = 1.3125!
        '
        'lin_Header2
        '
        Me.lin_Header2.Height = 0!
        Me.lin_Header2.Left = 0.0625!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.Top = 1.125!
        Me.lin_Header2.Width = 7.375!
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.4375!
        Me.lin_Header2.Y1 = 1.125!
        Me.lin_Header2.Y2 = 1.125!
        '
        'lbl_Hdr8
        '
        Me.lbl_Hdr8.Height = 0.1875!
        Me.lbl_Hdr8.HyperLink = Nothing
        Me.lbl_Hdr8.Left = 6.25!
        Me.lbl_Hdr8.Name = "lbl_Hdr8"
        Me.lbl_Hdr8.Style = "text-align: center"
        Me.lbl_Hdr8.Text = "Referred / Result"
        Me.lbl_Hdr8.Top = 0.9375!
        Me.lbl_Hdr8.Width = 1.1875!
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Grade, Me.txt_Gender, Me.txt_Measure, Me.txt_StudentName, Me.txt_TeacherName, Me.txt_ScrDate, Me.txt_Referred})
        Me.Detail.Height = 0.2604167!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        Me.Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.None
        '
        'txt_Grade
        '
        Me.txt_Grade.CanGrow = False
        Me.txt_Grade.Height = 0.1875!
        Me.txt_Grade.Left = 1.8125!
        Me.txt_Grade.MultiLine = False
        Me.txt_Grade.Name = "txt_Grade"
        Me.txt_Grade.Style = "text-align: center"
        Me.txt_Grade.Text = Nothing
        Me.txt_Grade.Top = 0.0625!
        Me.txt_Grade.Width = 0.4375!
        '
        'txt_Gender
        '
        Me.txt_Gender.CanGrow = False
        Me.txt_Gender.Height = 0.1875!
        Me.txt_Gender.Left = 3.75!
        Me.txt_Gender.MultiLine = False
        Me.txt_Gender.Name = "txt_Gender"
        Me.txt_Gender.Style = "text-align: center"
        Me.txt_Gender.Text = Nothing
        Me.txt_Gender.Top = 0.0625!
        Me.txt_Gender.Width = 0.3125!
        '
        'txt_Measure
        '
        Me.txt_Measure.CanShrink = True
        Me.txt_Measure.Height = 0.1875!
        Me.txt_Measure.Left = 4.875!
        Me.txt_Measure.Name = "txt_Measure"
        Me.txt_Measure.Style = "text-align: center"
        Me.txt_Measure.Text = Nothing
        Me.txt_Measure.Top = 0.0625!
        Me.txt_Measure.Width = 1.3125!
        '
        'txt_StudentName
        '
        Me.txt_StudentName.Height = 0.1875!
        Me.txt_StudentName.Left = 0.0625!
        Me.txt_StudentName.Name = "txt_StudentName"
        Me.txt_StudentName.Text = Nothing
        Me.txt_StudentName.Top = 0.0625!
        Me.txt_StudentName.Width = 1.6875!
        '
        'txt_TeacherName
        '
        Me.txt_TeacherName.CanGrow = False
        Me.txt_TeacherName.Height = 0.1875!
        Me.txt_TeacherName.Left = 2.3125!
        Me.txt_TeacherName.MultiLine = False
        Me.txt_TeacherName.Name = "txt_TeacherName"
        Me.txt_TeacherName.Text = Nothing
        Me.txt_TeacherName.Top = 0.0625!
        Me.txt_TeacherName.Width = 1.375!
        '
        'txt_ScrDate
        '
        Me.txt_ScrDate.CanGrow = False
        Me.txt_ScrDate.Height = 0.1875!
        Me.txt_ScrDate.Left = 4.125!
        Me.txt_ScrDate.MultiLine = False
        Me.txt_ScrDate.Name = "txt_ScrDate"
        Me.txt_ScrDate.Style = "text-align: center"
        Me.txt_ScrDate.Text = Nothing
        Me.txt_ScrDate.Top = 0.0625!
        Me.txt_ScrDate.Width = 0.6875!
        '
        'txt_Referred
        '
        Me.txt_Referred.CanShrink = True
        Me.txt_Referred.Height = 0.1875!
        Me.txt_Referred.Left = 6.25!
        Me.txt_Referred.Name = "txt_Referred"
        Me.txt_Referred.Style = "text-align: center"
        Me.txt_Referred.Text = Nothing
        Me.txt_Referred.Top = 0.0625!
        Me.txt_Referred.Width = 1.1875!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptScrnAbn
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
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
        CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Measure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_StudentName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_TeacherName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_ScrDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Referred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' ActiveReports raises ReportStart before any Detail.Format, so subrptno is set before the
    ''' first duplicate test reads it.
    ''' </summary>
    Private Sub RptScrnAbn_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        ' Captured once per run. Report number 25 enables duplicate suppression in Detail_Format.
        subrptno = ReportData.SubReportNo

    End Sub

    ''' <summary>
    ''' schlYr, lastStudKey and prevMeasure are Static, so they keep their values across Format calls for this report
    ''' instance.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        '-- set / report abnormal screenings
        Static schlYr, lastStudKey As Integer
        ' Holds the previous row's measure with "+" removed. It is compared with the current row
        ' only when subrptno is 25.
        Static prevMeasure As String
        ' These locals are reused for unrelated values; for example, mnm holds gender, then the
        ' student ID, then the result text.
        Dim txt, scrs, fnm, mnm, lnm As String
        Dim scrnType, bptxt, vdet As String
        Dim scrdt As DateTime
        Dim shwit As Boolean
        Dim ht, wt As Double
        ' riskcat is set in the first Select and read again in the HT/WT display branch, so both
        ' parts must handle the same row in the same call.
        Dim age, bpPcts, riskcat As Integer
        Dim stuid As Integer

        ' Any failure while judging or filling a row is caught below, so the Format event never
        ' throws out of this method.
        Try
            '-- new record
            If dr Is Nothing Then Return
            ' schlYr also acts as a first-call flag: once it holds a year it is nonzero, so this
            ' setup runs for the first record only.
            If schlYr = 0 Then
                schlYr = DateTime.Today.Year                    '-- most recent school year start 
                ' If today's month comes before the month of the recent start date, the school
                ' year began in the previous calendar year. With a start month of 8 and a current
                ' month of 3, the year is reduced by one.
                If DateTime.Today.Month < Get_RecentStartDate.Month Then schlYr -= 1
                ' -1 cannot equal a real Student_Key, so the first record is never treated as a
                ' repeat.
                lastStudKey = -1
            End If

            ' Both are read again after the row is printed, in the second Select and the referral
            ' block. Starting them empty keeps bptxt.Trim from failing when no percentile text was
            ' built.
            bptxt = ""
            scrnType = ""
            ' Option Compare Text makes this "N/A" test case-insensitive, and the same holds for
            ' the prevMeasure comparison below.
            If drInt(dr, "Student_Key") = 0 OrElse drStr(dr, "Result").Trim = "N/A" Then
                ' Rows with no student key, or whose Result is N/A, are never printed. They also
                ' leave stuid at 0.
                shwit = False
            Else
                stuid = drInt(dr, "Student_Key")
                ' Only adjacent rows are collapsed. The same student and measure with "+" ignored
                ' print once, so this depends on rows arriving grouped.
                If subrptno = 25 AndAlso lastStudKey = stuid AndAlso prevMeasure = drStr(dr, "Screening_Measure").Replace("+", "") Then
                    '-- skip to the next one
                    shwit = False
                Else
                    ' The type is kept uppercased for the second Select Case and for the "BLOOD
                    ' PRESS" tests further down.
                    scrnType = drStr(dr, "Screening_Type").ToUpper()
                    Select Case scrnType
                        Case "HT/WT", "BLOOD PRESS"
                            scrs = drStr(dr, "Screening_Value").Trim
                            ' Here mnm carries the gender into Is_Abnormal_Screening and the
                            ' percentile lookup.
                            mnm = drStr(dr, "Gender")
                            '-- get screening date and test for BP screening
                            scrdt = drDat(dr, "Screening_Date")
                            ' Dates before 1/3/1900 mean "no date". A missing birth date gives age
                            ' 0, which also blocks the BP percentile text.
                            If drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                                age = 0
                            Else
                                ' When no screening date is recorded, today is used as the
                                ' reference date for the age.
                                If scrdt < #1/3/1900# Then scrdt = Date.Today
                                ' Calc_Age returns months. Here it is passed on as months for
                                ' Ht/Wt, and divided by 12 for BP (130 months gives 10).
                                age = Calc_Age(drDat(dr, "Date_of_Birth"), scrdt)
                            End If
                            If scrnType = "BLOOD PRESS" Then
                                ' Zeroed before HtWtParse fills them from ExtraInfo. ht then feeds
                                ' both the risk test and the percentile guard.
                                ht = 0
                                wt = 0
                                HtWtParse(drStr(dr, "ExtraInfo"), ht, wt)
                                riskcat = Is_Abnormal_Screening("Blood Press", scrs, mnm, age \ 12, ht)
                                ' Blood pressure needs a risk category above 1, while Ht/Wt prints
                                ' on any nonzero category.
                                shwit = 1 < riskcat
                                ' The percentile text replaces Result in the referral column. It
                                ' is only built when ht is over 24 and a birth date exists.
                                If ht > 24 AndAlso age > 0 Then
                                    fnm = ""
                                    lnm = ""
                                    ' Created on first use and kept for later rows and later
                                    ' calls.
                                    If BP_Assess Is Nothing Then BP_Assess = New NAV4_DBAcc.BloodPressures
                                    ' Splits the blood pressure value into its two parts, fnm and
                                    ' lnm, which are then passed to the percentile lookup.
                                    BP_Parse(scrs, fnm, lnm)
                                    ' Prefixing "0" keeps each BP part numeric: "85" becomes "085"
                                    ' and an empty part becomes "0".
                                    bpPcts = BP_Assess.Assessment_Percentiles(mnm, CShort(Calc_Age(drDat(dr, "Date_of_Birth"), scrdt) \ 12),
                                            ht, ParseInt("0" & fnm, 0), ParseInt("0" & lnm, 0))
                                    ' Converts the percentile result into the wording that is
                                    ' shortened below.
                                    bptxt = BP_Assess.Assessment_Text(bpPcts)
                                    ' Shortened to fit the Referred / Result column.
                                    bptxt = bptxt.Replace("hypertensive", "HT")
                                    ' The order matters: "hypertensive" is replaced first, so a
                                    ' text containing "Prehypertensive" becomes "PreHT" and then
                                    ' "Pre-HT".
                                    bptxt = bptxt.Replace("PreHT", "Pre-HT")
                                End If
                            Else
                                riskcat = Is_Abnormal_Screening("Ht/Wt", scrs, mnm, age)
                                ' Any nonzero category prints. The value is kept in riskcat for
                                ' the height and weight marks added later.
                                shwit = CBool(riskcat)
                            End If

                        ' Vision works with age in whole years. It falls back to today when no
                        ' screening date is recorded, and uses age 0 when no birth date is
                        ' recorded.
                        Case "VISION"
                            '-- get age in years
                            If drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                                age = 0
                            Else
                                If drDat(dr, "Screening_Date") < #1/3/1900# Then
                                    scrdt = Date.Today
                                Else
                                    scrdt = drDat(dr, "Screening_Date")
                                End If
                                age = Calc_Age(drDat(dr, "Date_of_Birth"), scrdt) \ 12
                            End If
                            '-- if color, then skip
                            If String.Compare("Color", drStr(dr, "Screening_Measure").Replace("+", ""), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                                ' Measures equal to "Color", ignoring case and any "+", are never
                                ' printed; for example, "color+" is skipped here.
                                shwit = False
                            Else
                                ' Vision passes an empty gender and the age in years.
                                riskcat = Is_Abnormal_Screening("Vision", drStr(dr, "Screening_Value"), "", age)
                                shwit = CBool(riskcat)
                            End If

                        Case Else
                            ' Every other type, such as Spinal, Acanthosis or Hearing, uses the
                            ' two-argument check, and any nonzero result prints the row.
                            shwit = (Is_Abnormal_Screening(drStr(dr, "Screening_Type"), drStr(dr, "Screening_Value")) <> 0)
                    End Select
                End If
            End If
            ' Updated even for skipped rows. stuid stays 0 for rows rejected above, so the next
            ' row never matches them.
            lastStudKey = stuid                  '-- set for next record
            ' The "+" is removed so that "Far+" and "Far" count as the same measure in the next
            ' row's test.
            prevMeasure = drStr(dr, "Screening_Measure").Replace("+", "")
            If shwit = False Then
                ' NextRecord alone consumes the record without printing a line.
                Me.LayoutAction = AR.LayoutAction.NextRecord
            Else
                ' Printing needs all three flags: move the layout, print the section, and advance
                ' to the next record.
                Me.LayoutAction = AR.LayoutAction.MoveLayout Or AR.LayoutAction.NextRecord Or AR.LayoutAction.PrintSection
                ' Counts printed rows only.
                CurrentRecord += 1
                '-- generate data here
                age = drShrt(dr, "Yr_Started_K")
                ' A Yr_Started_K of 0 leaves the grade blank.
                If age = 0 Then
                    txt = ""
                Else
                    ' age is reused here: it first holds the start year from Yr_Started_K, which
                    ' Calc_Grade turns into a grade number and Convert_Grade into its display
                    ' text.
                    age = Calc_Grade(age)
                    txt = Convert_Grade(age)
                End If
                txt_Grade.Text = txt
                scrs = drStr(dr, "Last_Name").Trim
                fnm = drStr(dr, "First_Name").Trim
                mnm = drStr(dr, "Middle_Initial").Trim
                ' Builds the display name from last, first and middle initial. The ID and birth
                ' date are then added on a second line.
                txt = Bld_Name(scrs, fnm, mnm)
                mnm = drStr(dr, "Student_ID").Trim
                ' The 1/1/1900 default falls below the 1/3/1900 test, so a missing birth date is
                ' left off the name block.
                scrdt = drDat(dr, "Date_of_Birth", #1/1/1900#)
                ' With both an ID and a birth date the line reads "ID, M/d/yy". With only one of
                ' them, that one appears alone. With neither, no second line is added.
                If mnm.Length > 0 AndAlso scrdt > #1/3/1900# Then
                    txt &= CRLF & mnm & ", " & scrdt.ToString("M/d/yy")
                ElseIf mnm.Length > 0 Then
                    txt &= CRLF & mnm
                ElseIf scrdt > #1/3/1900# Then
                    txt &= CRLF & scrdt.ToString("M/d/yy")
                End If
                txt_StudentName.Text = txt
                txt_Gender.Text = drStr(dr, "Gender")
                If drDat(dr, "Screening_Date") < #1/3/1900# Then
                    txt = ""
                Else
                    scrdt = drDat(dr, "Screening_Date")
                    ' The screening date uses a two-digit day, unlike the birth date in the name
                    ' block.
                    txt = scrdt.ToString("M/dd/yy")
                End If
                txt_ScrDate.Text = txt
                '-- screening abnormalities
                scrs = drStr(dr, "Screening_Value").Trim
                Select Case scrnType
                    Case "VISION"
                        '-- reformat
                        vdet = ""
                        ' Splits the vision value into mnm, fnm and vdet, which the NEAR and FAR
                        ' formats print as "fnm:mnm" plus any detail.
                        VisionParse(scrs, mnm, fnm, vdet)
                        ' Empty vision parts show as "N/A".
                        If mnm.Length = 0 Then mnm = "N/A"
                        If fnm.Length = 0 Then fnm = "N/A"
                        ' Removing "+" and uppercasing first lets "Near+" match the NEAR test.
                        scrs = drStr(dr, "Screening_Measure").Replace("+", "").Trim.ToUpper
                        If scrs.EndsWith("NEAR") Then
                            scrs = "N-" & fnm & ":" & mnm
                        ElseIf scrs.EndsWith("FAR") Then
                            scrs = "F-" & fnm & ":" & mnm
                        Else
                            ' Only measures ending in neither NEAR nor FAR reach here, because
                            ' exact "Color" rows were skipped earlier.
                            scrs = "Color"
                            vdet = ""
                        End If
                        ' The detail is added only for NEAR and FAR, because the Color branch
                        ' clears vdet.
                        If vdet.Trim.Length > 0 Then scrs &= ":" & vdet

                    Case "SPINAL"
                        ' Spinal rows fall back to the Result text when no value is recorded.
                        If scrs.Trim.Length = 0 Then scrs = drStr(dr, "Result").Trim

                    Case "ACANTHOSIS"
                        ' Blank or "0" means acanthosis absent, and "P" means present. Any other
                        ' value is shown as a degree.
                        If scrs.Trim.Length = 0 OrElse scrs = "0" Then
                            ' Option Compare Text makes these tests case-insensitive, so "p" also
                            ' reads as present.
                            scrs = "AN not present"
                        ElseIf scrs = "P" Then
                            scrs = "AN present"
                        Else
                            scrs = "Degree=" & scrs
                        End If

                    ' Relies on riskcat from the first Select for this same row, encoded as
                    ' 3×height flag + weight flag. For example, "60:150." with riskcat 7 prints
                    ' 60"+, 150- lbs.
                    Case "HT/WT"
                        ht = 0
                        wt = 0
                        HtWtParse(scrs, ht, wt)
                        ' The trailing period is dropped so that " lbs." can be appended without
                        ' doubling it.
                        If scrs.EndsWith(".") Then
                            scrs = scrs.Substring(0, scrs.Length - 1)
                        End If
                        If ht = 0 Then
                            ' When ht is 0 the height prints as 0.
                            scrs = scrs.Replace(":", "0"", ")
                        ElseIf riskcat >= 6 Then
                            ' riskcat of 6 or more means the height flag is 2, shown as "+". A
                            ' value of 3 to 5 means flag 1, shown as "-". Below 3 the height has
                            ' no mark.
                            scrs = scrs.Replace(":", """+, ")
                        ElseIf riskcat >= 3 Then
                            scrs = scrs.Replace(":", """-, ")
                        Else
                            scrs = scrs.Replace(":", """, ")
                        End If
                        If wt = 0 Then
                            ' When wt is 0 the weight prints as 0.
                            scrs &= "0"
                        ElseIf riskcat Mod 3 = 1 Then
                            ' The weight flag is riskcat Mod 3: 1 adds "-", 2 adds "+", and 0 adds
                            ' no mark.
                            scrs &= "-"
                        ElseIf riskcat Mod 3 = 2 Then
                            scrs &= "+"
                        End If
                        scrs &= " lbs."

                    Case "HEARING"
                        ' Hearing shows the Result text instead of Screening_Value.
                        scrs = "Hearing: " & drStr(dr, "Result").Trim

                    Case "BLOOD PRESS"
                        ' Blood pressure shows the raw value. The percentile wording goes into the
                        ' referral column instead.
                        scrs = "BP: " & scrs

                    Case Else
                        ' Other types show their type name with the Result, for example "Spinal: "
                        ' plus Result, if that type reaches here.
                        scrs = drStr(dr, "Screening_Type") & ": " & drStr(dr, "Result")
                End Select
                txt_Measure.Text = scrs
                '-- Referral status / result
                If drBool(dr, "Referred") Then
                    ' A referred student with no Under_Care text shows "Yes".
                    If drStr(dr, "Under_Care").Trim.Length = 0 Then
                        ' Otherwise the Under_Care text is shown in place of "Yes".
                        scrs = "Yes"
                    Else
                        scrs = drStr(dr, "Under_Care").Trim
                    End If
                Else
                    scrs = "No"
                End If
                If scrnType = "BLOOD PRESS" AndAlso bptxt.Trim.Length > 0 Then
                    mnm = bptxt
                Else
                    mnm = drStr(dr, "Result").Trim
                End If
                ' The result text is added after a slash only when it is non-empty. For example, a
                ' referral with empty Under_Care and result "Pre-HT" gives "Yes / Pre-HT".
                If mnm.Length > 0 Then scrs &= " / " & mnm
                txt_Referred.Text = scrs
                scrs = drStr(dr, "TLast_Name").Trim
                fnm = drStr(dr, "TFirst_Name").Trim
                mnm = drStr(dr, "TMiddle_Initial").Trim
                ' The teacher name is built with the same Bld_Name ordering as the student name.
                txt = Bld_Name(scrs, fnm, mnm)
                txt_TeacherName.Text = txt

                '-- report status (if needed)
                Update_RevTbl(stuid, ReportData.ReviewType, drShrt(dr, "School_No"), ReportData)
            End If

        Catch ex As Exception
            ' The exception goes to Err_Hndler along with the report's cancel flag and a tag
            ' naming this method.
            Err_Hndler(ex, ReportData.UserCancelled, "RptScrnAbn:Format")
        End Try
    End Sub

End Class
