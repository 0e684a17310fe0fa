' Prints one student per detail band, with name, ID, teacher, birth date, gender and, for
' administrators only, school number, followed by alert, allergy and injury/illness subreports.
' ReportStart hides the school-number pair for non-administrators. Detail_Format then reads the
' current row dr, fills the labels, builds filter strings from ReportData.BodyText and attaches
' fresh subreport instances. Static locals remember the last student key, so repeated rows for one
' student are skipped and every new student after the first begins on a new page. Option Compare
' Text makes the file's = string comparisons case-insensitive.
Option Compare Text

Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports RptStuf

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptAAI
    Inherits NABaseRpt

    'Required by the Active Reports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    ''' <summary>
    ''' Backing field for IsCommentRpt; Detail_Format copies it into each alerts subreport it
    ''' creates.
    ''' </summary>
    Private lclIsCommentRpt As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes the designer container only on an explicit dispose, then always lets the base
    ''' report release its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Active Reports Designer
    'It can be modified using the Active Reports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptAAI))
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.AlertDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.AllergyDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.IllnessDtl = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.lbl_Dtl1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudID = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_StudName = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_DOB = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Gender = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Teacher = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Dtl6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_School_No = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl_School_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Height = 0.7708334!
        Me.PageHeader.Name = "PageHeader"
        '
        'Detail
        '
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.AlertDtl, Me.AllergyDtl, Me.IllnessDtl, Me.lbl_Dtl1, Me.lbl_Dtl2, Me.lbl_Dtl4, Me.lbl_Dtl5, Me.lbl_StudID, Me.lbl_StudName, Me.lbl_DOB, Me.lbl_Gender, Me.lbl_Dtl3, Me.lbl_Teacher, Me.lbl_Dtl6, Me.lbl_School_No})
        Me.Detail.Height = 1.8!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'AlertDtl
        '
        Me.AlertDtl.CloseBorder = False
        Me.AlertDtl.Height = 0.1875!
        Me.AlertDtl.Left = 0.0625!
        Me.AlertDtl.Name = "AlertDtl"
        Me.AlertDtl.Report = Nothing
        Me.AlertDtl.Top = 0.8125!
        Me.AlertDtl.Width = 7.3125!
        '
        'AllergyDtl
        '
        Me.AllergyDtl.CloseBorder = False
        Me.AllergyDtl.Height = 0.1875!
        Me.AllergyDtl.Left = 0.0625!
        Me.AllergyDtl.Name = "AllergyDtl"
        Me.AllergyDtl.Report = Nothing
        Me.AllergyDtl.Top = 1.0625!
        Me.AllergyDtl.Width = 7.3125!
        '
        'IllnessDtl
        '
        Me.IllnessDtl.CloseBorder = False
        Me.IllnessDtl.Height = 0.1875!
        Me.IllnessDtl.Left = 0.0625!
        Me.IllnessDtl.Name = "IllnessDtl"
        Me.IllnessDtl.Report = Nothing
        Me.IllnessDtl.Top = 1.3125!
        Me.IllnessDtl.Width = 7.3125!
        '
        'lbl_Dtl1
        '
        Me.lbl_Dtl1.Height = 0.1875!
        Me.lbl_Dtl1.HyperLink = Nothing
        Me.lbl_Dtl1.Left = 0.125!
        Me.lbl_Dtl1.MultiLine = False
        Me.lbl_Dtl1.Name = "lbl_Dtl1"
        Me.lbl_Dtl1.Style = "text-align: right"
        Me.lbl_Dtl1.Text = "Student ID:"
        Me.lbl_Dtl1.Top = 0.3125!
        Me.lbl_Dtl1.Width = 1.125!
        '
        'lbl_Dtl2
        '
        Me.lbl_Dtl2.Height = 0.1875!
        Me.lbl_Dtl2.HyperLink = Nothing
        Me.lbl_Dtl2.Left = 0.125!
        Me.lbl_Dtl2.MultiLine = False
        Me.lbl_Dtl2.Name = "lbl_Dtl2"
        Me.lbl_Dtl2.Style = "text-align: right"
        Me.lbl_Dtl2.Text = "Student Name:"
        Me.lbl_Dtl2.Top = 0.0625!
        Me.lbl_Dtl2.Width = 1.125!
        '
        'lbl_Dtl4
        '
        Me.lbl_Dtl4.Height = 0.1875!
        Me.lbl_Dtl4.HyperLink = Nothing
        Me.lbl_Dtl4.Left = 4.5625!
        Me.lbl_Dtl4.MultiLine = False
        Me.lbl_Dtl4.Name = "lbl_Dtl4"
        Me.lbl_Dtl4.Style = "text-align: right"
        Me.lbl_Dtl4.Text = "Date of Birth:"
        Me.lbl_Dtl4.Top = 0.0625!
        Me.lbl_Dtl4.Width = 1.125!
        '
        'lbl_Dtl5
        '
        Me.lbl_Dtl5.Height = 0.1875!
        Me.lbl_Dtl5.HyperLink = Nothing
        Me.lbl_Dtl5.Left = 4.5625!
        Me.lbl_Dtl5.MultiLine = False
        Me.lbl_Dtl5.Name = "lbl_Dtl5"
        Me.lbl_Dtl5.Style = "text-align: right"
        Me.lbl_Dtl5.Text = "Gender:"
        Me.lbl_Dtl5.Top = 0.3125!
        Me.lbl_Dtl5.Width = 1.125!
        '
        'lbl_StudID
        '
        Me.lbl_StudID.Height = 0.1875!
        Me.lbl_StudID.HyperLink = Nothing
        Me.lbl_StudID.Left = 1.3125!
        Me.lbl_StudID.MultiLine = False
        Me.lbl_StudID.Name = "lbl_StudID"
        Me.lbl_StudID.Style = "text-decoration: underline"
        Me.lbl_StudID.Text = Nothing
        Me.lbl_StudID.Top = 0.3125!
        Me.lbl_StudID.Width = 1.125!
        '
        'lbl_StudName
        '
        Me.lbl_StudName.Height = 0.1875!
        Me.lbl_StudName.HyperLink = Nothing
        Me.lbl_StudName.Left = 1.3125!
        Me.lbl_StudName.MultiLine = False
        Me.lbl_StudName.Name = "lbl_StudName"
        Me.lbl_StudName.Style = "text-decoration: underline"
        Me.lbl_StudName.Text = Nothing
        Me.lbl_StudName.Top = 0.0625!
        Me.lbl_StudName.Width = 2.75!
        '
        'lbl_DOB
        '
        Me.lbl_DOB.Height = 0.1875!
        Me.lbl_DOB.HyperLink = Nothing
        Me.lbl_DOB.Left = 5.75!
        Me.lbl_DOB.MultiLine = False
        Me.lbl_DOB.Name = "lbl_DOB"
        Me.lbl_DOB.Style = "text-decoration: underline"
        Me.lbl_DOB.Text = Nothing
        Me.lbl_DOB.Top = 0.062!
        Me.lbl_DOB.Width = 0.75!
        '
        'lbl_Gender
        '
        Me.lbl_Gender.Height = 0.1875!
        Me.lbl_Gender.HyperLink = Nothing
        Me.lbl_Gender.Left = 5.75!
        Me.lbl_Gender.MultiLine = False
        Me.lbl_Gender.Name = "lbl_Gender"
        Me.lbl_Gender.Style = "text-decoration: underline"
        Me.lbl_Gender.Text = Nothing
        Me.lbl_Gender.Top = 0.3125!
        Me.lbl_Gender.Width = 0.75!
        '
        'lbl_Dtl3
        '
        Me.lbl_Dtl3.Height = 0.1875!
        Me.lbl_Dtl3.HyperLink = Nothing
        Me.lbl_Dtl3.Left = 0.125!
        Me.lbl_Dtl3.MultiLine = False
        Me.lbl_Dtl3.Name = "lbl_Dtl3"
        Me.lbl_Dtl3.Style = "text-align: right"
        Me.lbl_Dtl3.Text = "Teacher:"
        Me.lbl_Dtl3.Top = 0.5625!
        Me.lbl_Dtl3.Width = 1.125!
        '
        'lbl_Teacher
        '
        Me.lbl_Teacher.Height = 0.1875!
        Me.lbl_Teacher.HyperLink = Nothing
        Me.lbl_Teacher.Left = 1.3125!
        Me.lbl_Teacher.MultiLine = False
        Me.lbl_Teacher.Name = "lbl_Teacher"
        Me.lbl_Teacher.Style = "text-decoration: underline"
        Me.lbl_Teacher.Text = Nothing
        Me.lbl_Teacher.Top = 0.5625!
        Me.lbl_Teacher.Width = 2.75!
        '
        'lbl_Dtl6
        '
        Me.lbl_Dtl6.Height = 0.1875!
        Me.lbl_Dtl6.HyperLink = Nothing
        Me.lbl_Dtl6.Left = 4.5625!
        Me.lbl_Dtl6.MultiLine = False
        Me.lbl_Dtl6.Name = "lbl_Dtl6"
        Me.lbl_Dtl6.Style = "text-align: right"
        Me.lbl_Dtl6.Text = "School #:"
        Me.lbl_Dtl6.Top = 0.5625!
        Me.lbl_Dtl6.Width = 1.125!
        '
        'lbl_School_No
        '
        Me.lbl_School_No.Height = 0.1875!
        Me.lbl_School_No.HyperLink = Nothing
        Me.lbl_School_No.Left = 5.75!
        Me.lbl_School_No.MultiLine = False
        Me.lbl_School_No.Name = "lbl_School_No"
        Me.lbl_School_No.Style = "text-decoration: underline"
        Me.lbl_School_No.Text = Nothing
        Me.lbl_School_No.Top = 0.5625!
        Me.lbl_School_No.Width = 0.75!
        '
        'PageFooter
        '
        Me.PageFooter.Name = "PageFooter"
        '
        'RptAAI
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali" &
            "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lbl_Dtl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_StudName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_DOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Teacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_Dtl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_School_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    ''' <summary>
    ''' Report stays Nothing here; Detail_Format assigns a new subreport per student.
    ''' </summary>
    Friend WithEvents AlertDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents AllergyDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents IllnessDtl As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_Dtl1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudID As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_StudName As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_DOB As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Gender As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Teacher As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Dtl6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_School_No As GrapeCity.ActiveReports.SectionReportModel.Label

  Public Property IsCommentRpt As Boolean
    Get
      Return lclIsCommentRpt
    End Get
    Set(ByVal value As Boolean)
      lclIsCommentRpt = value
    End Set
  End Property

  Private Sub ActiveReport_ReportStart(ByVal sender As Object, ByVal e As EventArgs) _
      Handles MyBase.ReportStart

    ShowRecordCount = False

    ' Detail_Format fills lbl_School_No only for administrators too, so for other users both the
    ' caption and the value stay hidden and empty.
    If Not NA_Globals.IsAdministrator Then
      lbl_Dtl6.Visible = False
      lbl_School_No.Visible = False
    End If

  End Sub

  Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) _
      Handles Detail.Format
    ' Persists between Format calls of this report object and holds the key of the student last
    ' printed.
    Static llngStudentKey As Integer
    Static lblnPastFirst As Boolean

    Try
      ' With no current row there is nothing to format.
      If dr Is Nothing Then Exit Sub

      Dim lngStudentKey As Integer
      Dim lclFName As String
      Dim lclLName As String
      Dim lclMI As String

      ' New Student? (we'll keep the same student on multiple pages, if they span more than one)

      lngStudentKey = drInt(dr, "Student_Key")

      ' A matching key means the record belongs to the student already on the page.
      ' The record is advanced without printing again, and NewPage is cleared so the overflow does
      ' not force another break.
      If llngStudentKey = lngStudentKey Then
        ' Same student (on a flow-over page), don't let one student start on the same page as another:
        Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
        ' Clears any NewPage.Before left over from a previous student so that continuing rows do
        ' not break the page.
        Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.None
      Else

        ' New student
        llngStudentKey = lngStudentKey

        ' Prints this band, moves the layout down and advances to the next row.
        Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or
                          GrapeCity.ActiveReports.LayoutAction.NextRecord Or
                          GrapeCity.ActiveReports.LayoutAction.PrintSection

        If lblnPastFirst Then
          ' Once set, Before stays in effect for later students until a repeated key clears it.
          Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.Before
        Else
          ' First student, first page
          lblnPastFirst = True
        End If

        ' Student ID
        Dim lclTmp As String = drStr(dr, "Student_ID").Trim()
        If lclTmp.Length > 0 Then
          lclTmp = " " & lclTmp & " "
        Else
          ' A blank ID becomes 20 spaces so the underlined box still shows.
          lclTmp = " ".PadLeft(20, " "c)
        End If
        lbl_StudID.Text = lclTmp

        ' Student name
        lclLName = drStr(dr, "Last_Name").Trim()
        lclFName = drStr(dr, "First_Name").Trim()
        lclMI = drStr(dr, "Middle_Initial").Trim()
        lclTmp = Bld_Name(lclLName, lclFName, lclMI)
        ' Padding with a space on each side lets the underline extend past the text.
        lbl_StudName.Text = " " & lclTmp & " "


        ' Teacher
        lclLName = drStr(dr, "TLast_Name").Trim()
        lclFName = drStr(dr, "TFirst_Name").Trim()
        lclMI = drStr(dr, "TMiddle_Initial").Trim()
        lclTmp = Bld_Name(lclLName, lclFName, lclMI)
        lbl_Teacher.Text = " " & lclTmp & " "

        ' Date of birth
        Dim ldatTemp As Date

        ' A missing birth date comes back as 1/1/1900, and anything before 1/3/1900 is treated as
        ' blank.
        ldatTemp = drDat(dr, "Date_of_Birth", #1/1/1900#)

        ' For the default value, 1/1/1900 is just easy to test for,
        ' since no client will have records that go back 100 years.
        If ldatTemp < #1/3/1900# Then
          lclTmp = " ".PadLeft(12) ' Default so box still shows on screen/paper
        Else
          ' For example, 3/7/2010 prints as " 3/07/10".
          lclTmp = " " & ldatTemp.ToString("M/dd/yy")
        End If

        lbl_DOB.Text = lclTmp

        ' Gender
        lclTmp = drStr(dr, "Gender").Trim()
        If lclTmp = "M" OrElse lclTmp = "m" Then
          lclTmp = " Male "
        ElseIf lclTmp = "F" OrElse lclTmp = "f" Then
          lclTmp = " Female "
        Else
          ' Any other value, including an empty one, prints as 12 blank spaces.
          lclTmp = " ".PadLeft(12) ' Default so box still shows on screen/paper
        End If
        lbl_Gender.Text = lclTmp

        'School Number
        If NA_Globals.IsAdministrator Then
          lbl_School_No.Text = drShrt(dr, "School_No")
        End If


        ' Each "|"-separated option naming ALERTTYPE or ALLERGY_NAME is uppercased and rewritten
        ' against AlertAllergy. For example, "AlertType In ('Med')" with key 42 gives "Student_Key
        ' = 42 And Alert_Type = 'Alert' And AlertAllergy IN ('MED')". A later matching option
        ' replaces an earlier one.
        Dim lclaPrintOptions() As String = ReportData.BodyText.Split("|"c)
        Dim iPos As Integer
        lclFName = "" 'Allergy
        lclLName = "" 'Alerts

        For iPos = 0 To lclaPrintOptions.GetUpperBound(0)
          lclMI = lclaPrintOptions(iPos)

          If lclMI.ToUpper.Contains("ALERTTYPE") Then
            lclLName = "Student_Key = " & llngStudentKey.ToString
            lclLName += " And Alert_Type = 'Alert' And " & lclMI.ToUpper.Replace("ALERTTYPE", "AlertAllergy")
          ElseIf lclMI.ToUpper.Contains("ALLERGY_NAME") Then
            lclFName = "Student_Key = " & llngStudentKey.ToString
            lclFName += " And Alert_Type = 'Allergy' And " & lclMI.ToUpper.Replace("ALLERGY_NAME", "AlertAllergy")
          End If
        Next

        ' Without a matching option, the filter is the student key alone.
        If lclFName.Length = 0 Then
          lclFName = "Student_Key = " & llngStudentKey.ToString
        End If

        If lclLName.Length = 0 Then
          lclLName = "Student_Key = " & llngStudentKey.ToString
        End If


#Region "SubReport Setup"

        ' Subreport number 5 leaves IllnessDtl without a report.
        Const noInjIllSubRptNo = 5
        Dim aSubReportNo As Integer

        ' Rpt_AAI has three sub reports linked to it:
        '   Rpt_SubAlerts
        '   Rpt_SubAllergy
        '   Rpt_SubInjIll

        aSubReportNo = ReportData.SubReportNo

        ' A new instance per student carries its own filter in Tag, and UserData passes the
        ' subreport number through.
        AlertDtl.Report =
                New RptSubAlerts With {.Tag = lclLName, .UserData = aSubReportNo, .IsCommentRpt = lclIsCommentRpt}

        AllergyDtl.Report =
                New RptSubAllergy With {.Tag = lclFName, .UserData = aSubReportNo}

        If aSubReportNo <> noInjIllSubRptNo Then ' Otherwise the injury/illness sub report stays empty
          IllnessDtl.Report = New RptSubInjIll With {.Tag = "Student_Key = " & llngStudentKey.ToString}
        End If
#End Region

      End If

    Catch ex As Exception
      ' Errors go to Err_Hndler with this report's tag, and the rest of this record's formatting
      ' is skipped.
      Err_Hndler(ex, ReportData.UserCancelled, "Rpt_AAI:Format")
    End Try
  End Sub

End Class
