Imports System.ComponentModel
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document

Imports SharedFns = NAV4_DBAcc.SharedFns
Imports GenDB = NAV4_DBAcc.GenDB

''' <summary>
''' Landscape medication summary with one detail line per row of dr.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class RptMedSumry
    Inherits NABaseRpt

	'True - Component requires the following call, it can be modified using the Designer.  Do not modify with the code editro
	Private ARcomponents As System.ComponentModel.IContainer
	''' <summary>
	''' The page header, detail and page footer sections are added to Sections in that order in
	''' InitializeComponent; the header carries the column labels and the separator line, and the
	''' detail carries one row's text boxes.
	''' </summary>
	Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
	Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
	Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
	'NOTE: The following declaration is also required by the ActiveReports Designer.DO NOT modify the code editor.
	Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lbl_Hdr3 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lbl_Hdr4 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lbl_Hdr5 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lbl_Hdr6 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lbl_Hdr7 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
	Friend WithEvents lbl_Hdr8 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lbl_Hdr9 As GrapeCity.ActiveReports.SectionReportModel.Label
	Friend WithEvents lbl_Hdr10 As GrapeCity.ActiveReports.SectionReportModel.Label
	''' <summary>
	''' The detail text boxes start with Text set to Nothing in InitializeComponent and get their
	''' values only in Detail_Format, one assignment per box for each row.
	''' </summary>
	Friend WithEvents txt_Time As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_StudName As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_Grade As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_Gender As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_Medication As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_StartDate As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_DiscDate As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_Strength As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_Dosage As GrapeCity.ActiveReports.SectionReportModel.TextBox
	Friend WithEvents txt_Freq As GrapeCity.ActiveReports.SectionReportModel.TextBox

#Region "Class Level Variables"
#End Region

#Region "Report Events"
    ''' <summary>
    ''' Handles each detail section's Format event. It reads the current row's columns through the
    ''' GenDB helpers and writes grade, name, gender, medication, dates, strength, dosage, frequency
    ''' and time into the matching text boxes, in that order.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) _
            Handles Detail.Format
        Try
            ' Static locals keep their values between Format calls on this report, so the
            ' administrator flag is read only on the first row and reused for every later row;
            ' pgNo serves only to mark that first call.
            Static pgNo As Integer
            Static isAdmin As Boolean
            Dim s As String
            Dim y As String
            Dim m As String
            Dim iValueInteger As Integer
            Dim dValueDate As Date

            ' Without a current row, nothing is formatted and CurrentRecord is not counted.
            If dr Is Nothing Then Return
            ' The count rises before any field is read, so a row that fails formatting is still
            ' counted.
            CurrentRecord += 1
            '---------------------------------------------------
            ' At this point, all we'll do is format the current
            ' row into the text boxes as defined.
            '---------------------------------------------------

            If pgNo = 0 Then isAdmin = RptStuf.NA_Globals.IsAdministrator
            ' The count goes up on every formatted row, so only the very first call sees zero and
            ' loads isAdmin.
            pgNo += 1

            'Save the grade 
            iValueInteger = GenDB.drShrt(dr, "Yr_Started_K")
            ' A Yr_Started_K of zero skips Calc_Grade, and -9 goes straight to Convert_Grade
            ' instead.
            If iValueInteger = 0 Then
                iValueInteger = -9
            Else
                iValueInteger = SharedFns.Calc_Grade(iValueInteger)
            End If

            ' Administrators get grades 1 to 12 as plain numbers, other values through
            ' Convert_Grade, all prefixed by the school number, e.g. school 12, grade 5 gives
            ' "12:5".
            If isAdmin Then
                If iValueInteger < 1 OrElse iValueInteger > 12 Then
                    s = SharedFns.Convert_Grade(iValueInteger)
                Else
                    s = iValueInteger.ToString
                End If
                ' The school prefix is added to both branches, so an out-of-range grade also gets
                ' it. For example, school 12 with the -9 case gives "12:" followed by
                ' Convert_Grade(-9).
                s = GenDB.drShrt(dr, "School_No").ToString & ":" & s
            Else
                s = SharedFns.Convert_Grade(iValueInteger)
            End If
            txt_Grade.Text = s

            'Student name
            y = GenDB.drStr(dr, "Last_Name").Trim
            ' Each name part is trimmed before Bld_Name sees it, so padded database values do not
            ' leave gaps inside the built name.
            s = GenDB.drStr(dr, "First_Name").Trim
            m = GenDB.drStr(dr, "Middle_Initial").Trim

            ' Bld_Name takes last, first and middle in that order; swapping y and s here would
            ' reverse the printed name.
            s = SharedFns.Bld_Name(y, s, m)
            txt_StudName.Text = s

            'And so on... for the other labels...
            txt_Gender.Text = GenDB.drStr(dr, "Gender")
            txt_Medication.Text = GenDB.drStr(dr, "Med_Code")
            ' In a custom .NET format the "/" is the current culture's date separator, so the
            ' start date follows the machine's culture. Unlike the discontinue date, a very old
            ' date still prints here.
            txt_StartDate.Text = GenDB.drDat(dr, "Brought_Date").ToString("MM/dd/yy")

            ' The expiration date is read once into dValueDate so the same value is both tested
            ' against the cutoff and formatted.
            dValueDate = GenDB.drDat(dr, "Expiration_Date")

            ' Expiration dates before January 3, 1900 print as a blank discontinue date; the start
            ' date has no such check.
            If dValueDate < #01/03/1900# Then
                txt_DiscDate.Text = ""
            Else
                txt_DiscDate.Text = dValueDate.ToString("MM/dd/yy")
            End If

            txt_Strength.Text = GenDB.drStr(dr, "Strength")
            txt_Dosage.Text = GenDB.drStr(dr, "Dosage")
            txt_Freq.Text = GenDB.drStr(dr, "Frequency")
            ' Time_Of_Day is read as a short number, and the column shows whatever text FmtTime
            ' builds from it.
            txt_Time.Text = SharedFns.FmtTime(GenDB.drShrt(dr, "Time_Of_Day"))


        Catch ex As Exception
            ' Any failure is passed to the shared handler with the cancel state, and the row keeps
            ' whatever text was already set.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptMedSumry:Detail")
        End Try
    End Sub

#End Region

#Region "Methods"

#End Region

    ''' <summary>
    ''' The constructor only builds the layout; Detail_Format depends on the text boxes created
    ''' there, so InitializeComponent must run before any row is formatted.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

	''' <summary>
	''' The ARcomponents container is released only on an explicit dispose and only if it exists;
	''' finalizer calls skip it.
	''' </summary>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso ARcomponents IsNot Nothing Then
			ARcomponents.Dispose()
		End If
		' The base report is disposed last in both cases, after this class has released its own
		' container.
		MyBase.Dispose(disposing)
	End Sub

	'NOTE: The following procedure is required by the ActiveReports Designer
	'It can be modified using the ActiveReports Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptMedSumry))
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
		Me.lbl_Hdr9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
		Me.lbl_Hdr10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
		Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
		Me.txt_Time = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_StudName = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_Grade = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_Gender = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_Medication = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_StartDate = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_DiscDate = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_Strength = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_Dosage = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.txt_Freq = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
		Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
		CType(Me.lbl_Hdr1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_Medication, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_StartDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_DiscDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_Strength, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_Dosage, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txt_Freq, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		'
		'PageHeader
		'
		Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lbl_Hdr3, Me.lbl_Hdr4, Me.lbl_Hdr5, Me.lbl_Hdr6, Me.lbl_Hdr7, Me.lin_Header2, Me.lbl_Hdr8, Me.lbl_Hdr9, Me.lbl_Hdr10})
		Me.PageHeader.Height = 1.208333!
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
		Me.lbl_Hdr1.Text = "Student's Name"
		Me.lbl_Hdr1.Top = 1.0!
		Me.lbl_Hdr1.Width = 1.875!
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
		Me.lbl_Hdr2.Left = 2.0!
		Me.lbl_Hdr2.MultiLine = False
		Me.lbl_Hdr2.Name = "lbl_Hdr2"
		Me.lbl_Hdr2.Style = ""
		Me.lbl_Hdr2.Text = "Grade"
		Me.lbl_Hdr2.Top = 1.0!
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
		Me.lbl_Hdr3.Left = 2.5625!
		Me.lbl_Hdr3.MultiLine = False
		Me.lbl_Hdr3.Name = "lbl_Hdr3"
		Me.lbl_Hdr3.Style = "text-align: center; "
		Me.lbl_Hdr3.Text = "Gender"
		Me.lbl_Hdr3.Top = 1.0!
		Me.lbl_Hdr3.Width = 0.5625!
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
		Me.lbl_Hdr4.Left = 3.1875!
		Me.lbl_Hdr4.MultiLine = False
		Me.lbl_Hdr4.Name = "lbl_Hdr4"
		Me.lbl_Hdr4.Style = ""
		Me.lbl_Hdr4.Text = "Medication"
		Me.lbl_Hdr4.Top = 1.0!
		Me.lbl_Hdr4.Width = 1.5625!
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
		Me.lbl_Hdr5.Height = 0.375!
		Me.lbl_Hdr5.HyperLink = Nothing
		Me.lbl_Hdr5.Left = 4.8125!
		Me.lbl_Hdr5.Name = "lbl_Hdr5"
		Me.lbl_Hdr5.Style = "text-align: center; vertical-align: bottom; "
		Me.lbl_Hdr5.Text = "Start Date"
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
		Me.lbl_Hdr6.Height = 0.375!
		Me.lbl_Hdr6.HyperLink = Nothing
		Me.lbl_Hdr6.Left = 5.5!
		Me.lbl_Hdr6.Name = "lbl_Hdr6"
		Me.lbl_Hdr6.Style = "text-align: center; vertical-align: bottom; "
		Me.lbl_Hdr6.Text = "Disc. Date"
		Me.lbl_Hdr6.Top = 0.8125!
		Me.lbl_Hdr6.Width = 0.625!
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
		Me.lbl_Hdr7.Left = 6.1875!
		Me.lbl_Hdr7.MultiLine = False
		Me.lbl_Hdr7.Name = "lbl_Hdr7"
		Me.lbl_Hdr7.Style = ""
		Me.lbl_Hdr7.Text = "Strength"
		Me.lbl_Hdr7.Top = 1.0!
		Me.lbl_Hdr7.Width = 1.0!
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
		Me.lin_Header2.Top = 1.1875!
		Me.lin_Header2.Width = 9.875!
		Me.lin_Header2.X1 = 0.0625!
		Me.lin_Header2.X2 = 9.9375!
		Me.lin_Header2.Y1 = 1.1875!
		Me.lin_Header2.Y2 = 1.1875!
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
		Me.lbl_Hdr8.Left = 8.3125!
		Me.lbl_Hdr8.MultiLine = False
		Me.lbl_Hdr8.Name = "lbl_Hdr8"
		Me.lbl_Hdr8.Style = ""
		Me.lbl_Hdr8.Text = "Frequency"
		Me.lbl_Hdr8.Top = 1.0!
		Me.lbl_Hdr8.Width = 0.9375!
		'
		'lbl_Hdr9
		'
		Me.lbl_Hdr9.Border.BottomColor = System.Drawing.Color.Black
		Me.lbl_Hdr9.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.lbl_Hdr9.Border.LeftColor = System.Drawing.Color.Black
		Me.lbl_Hdr9.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.lbl_Hdr9.Border.RightColor = System.Drawing.Color.Black
		Me.lbl_Hdr9.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.lbl_Hdr9.Border.TopColor = System.Drawing.Color.Black
		Me.lbl_Hdr9.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.lbl_Hdr9.Height = 0.1875!
		Me.lbl_Hdr9.HyperLink = Nothing
		Me.lbl_Hdr9.Left = 9.3125!
		Me.lbl_Hdr9.MultiLine = False
		Me.lbl_Hdr9.Name = "lbl_Hdr9"
		Me.lbl_Hdr9.Style = "text-align: center; "
		Me.lbl_Hdr9.Text = "Time"
		Me.lbl_Hdr9.Top = 1.0!
		Me.lbl_Hdr9.Width = 0.625!
		'
		'lbl_Hdr10
		'
		Me.lbl_Hdr10.Border.BottomColor = System.Drawing.Color.Black
		Me.lbl_Hdr10.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.lbl_Hdr10.Border.LeftColor = System.Drawing.Color.Black
		Me.lbl_Hdr10.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.lbl_Hdr10.Border.RightColor = System.Drawing.Color.Black
		Me.lbl_Hdr10.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.lbl_Hdr10.Border.TopColor = System.Drawing.Color.Black
		Me.lbl_Hdr10.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.lbl_Hdr10.Height = 0.1875!
		Me.lbl_Hdr10.HyperLink = Nothing
		Me.lbl_Hdr10.Left = 7.25!
		Me.lbl_Hdr10.MultiLine = False
		Me.lbl_Hdr10.Name = "lbl_Hdr10"
		Me.lbl_Hdr10.Style = ""
		Me.lbl_Hdr10.Text = "Dosage"
		Me.lbl_Hdr10.Top = 1.0!
		Me.lbl_Hdr10.Width = 1.0!
		'
		'Detail
		'
		Me.Detail.ColumnSpacing = 0!
		Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Time, Me.txt_StudName, Me.txt_Grade, Me.txt_Gender, Me.txt_Medication, Me.txt_StartDate, Me.txt_DiscDate, Me.txt_Strength, Me.txt_Dosage, Me.txt_Freq})
		Me.Detail.Height = 0.25!
		Me.Detail.Name = "Detail"
		'
		'txt_Time
		'
		Me.txt_Time.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_Time.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Time.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_Time.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Time.Border.RightColor = System.Drawing.Color.Black
		Me.txt_Time.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Time.Border.TopColor = System.Drawing.Color.Black
		Me.txt_Time.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Time.Height = 0.1875!
		Me.txt_Time.Left = 9.3125!
		Me.txt_Time.Name = "txt_Time"
		Me.txt_Time.Style = "text-align: center; "
		Me.txt_Time.Text = Nothing
		Me.txt_Time.Top = 0.0625!
		Me.txt_Time.Width = 0.625!
		'
		'txt_StudName
		'
		Me.txt_StudName.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_StudName.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_StudName.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_StudName.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_StudName.Border.RightColor = System.Drawing.Color.Black
		Me.txt_StudName.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_StudName.Border.TopColor = System.Drawing.Color.Black
		Me.txt_StudName.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_StudName.Height = 0.1875!
		Me.txt_StudName.Left = 0.0625!
		Me.txt_StudName.Name = "txt_StudName"
		Me.txt_StudName.Style = ""
		Me.txt_StudName.Text = Nothing
		Me.txt_StudName.Top = 0.0625!
		Me.txt_StudName.Width = 1.875!
		'
		'txt_Grade
		'
		Me.txt_Grade.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_Grade.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Grade.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_Grade.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Grade.Border.RightColor = System.Drawing.Color.Black
		Me.txt_Grade.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Grade.Border.TopColor = System.Drawing.Color.Black
		Me.txt_Grade.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Grade.Height = 0.1875!
		Me.txt_Grade.Left = 2.0!
		Me.txt_Grade.Name = "txt_Grade"
		Me.txt_Grade.Style = ""
		Me.txt_Grade.Text = Nothing
		Me.txt_Grade.Top = 0.0625!
		Me.txt_Grade.Width = 0.5!
		'
		'txt_Gender
		'
		Me.txt_Gender.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_Gender.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Gender.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_Gender.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Gender.Border.RightColor = System.Drawing.Color.Black
		Me.txt_Gender.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Gender.Border.TopColor = System.Drawing.Color.Black
		Me.txt_Gender.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Gender.Height = 0.1875!
		Me.txt_Gender.Left = 2.5625!
		Me.txt_Gender.Name = "txt_Gender"
		Me.txt_Gender.Style = "text-align: center; "
		Me.txt_Gender.Text = Nothing
		Me.txt_Gender.Top = 0.0625!
		Me.txt_Gender.Width = 0.5625!
		'
		'txt_Medication
		'
		Me.txt_Medication.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_Medication.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Medication.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_Medication.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Medication.Border.RightColor = System.Drawing.Color.Black
		Me.txt_Medication.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Medication.Border.TopColor = System.Drawing.Color.Black
		Me.txt_Medication.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Medication.Height = 0.1875!
		Me.txt_Medication.Left = 3.1875!
		Me.txt_Medication.Name = "txt_Medication"
		Me.txt_Medication.Style = ""
		Me.txt_Medication.Text = Nothing
		Me.txt_Medication.Top = 0.0625!
		Me.txt_Medication.Width = 1.5625!
		'
		'txt_StartDate
		'
		Me.txt_StartDate.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_StartDate.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_StartDate.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_StartDate.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_StartDate.Border.RightColor = System.Drawing.Color.Black
		Me.txt_StartDate.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_StartDate.Border.TopColor = System.Drawing.Color.Black
		Me.txt_StartDate.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_StartDate.Height = 0.1875!
		Me.txt_StartDate.Left = 4.8125!
		Me.txt_StartDate.Name = "txt_StartDate"
		Me.txt_StartDate.Style = "text-align: center; "
		Me.txt_StartDate.Text = Nothing
		Me.txt_StartDate.Top = 0.0625!
		Me.txt_StartDate.Width = 0.625!
		'
		'txt_DiscDate
		'
		Me.txt_DiscDate.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_DiscDate.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_DiscDate.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_DiscDate.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_DiscDate.Border.RightColor = System.Drawing.Color.Black
		Me.txt_DiscDate.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_DiscDate.Border.TopColor = System.Drawing.Color.Black
		Me.txt_DiscDate.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_DiscDate.Height = 0.1875!
		Me.txt_DiscDate.Left = 5.5!
		Me.txt_DiscDate.Name = "txt_DiscDate"
		Me.txt_DiscDate.Style = "text-align: center; "
		Me.txt_DiscDate.Text = Nothing
		Me.txt_DiscDate.Top = 0.0625!
		Me.txt_DiscDate.Width = 0.625!
		'
		'txt_Strength
		'
		Me.txt_Strength.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_Strength.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Strength.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_Strength.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Strength.Border.RightColor = System.Drawing.Color.Black
		Me.txt_Strength.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Strength.Border.TopColor = System.Drawing.Color.Black
		Me.txt_Strength.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Strength.Height = 0.1875!
		Me.txt_Strength.Left = 6.1875!
		Me.txt_Strength.Name = "txt_Strength"
		Me.txt_Strength.Style = ""
		Me.txt_Strength.Text = Nothing
		Me.txt_Strength.Top = 0.0625!
		Me.txt_Strength.Width = 1.0!
		'
		'txt_Dosage
		'
		Me.txt_Dosage.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_Dosage.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Dosage.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_Dosage.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Dosage.Border.RightColor = System.Drawing.Color.Black
		Me.txt_Dosage.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Dosage.Border.TopColor = System.Drawing.Color.Black
		Me.txt_Dosage.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Dosage.Height = 0.1875!
		Me.txt_Dosage.Left = 7.25!
		Me.txt_Dosage.Name = "txt_Dosage"
		Me.txt_Dosage.Style = ""
		Me.txt_Dosage.Text = Nothing
		Me.txt_Dosage.Top = 0.0625!
		Me.txt_Dosage.Width = 1.0!
		'
		'txt_Freq
		'
		Me.txt_Freq.Border.BottomColor = System.Drawing.Color.Black
		Me.txt_Freq.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Freq.Border.LeftColor = System.Drawing.Color.Black
		Me.txt_Freq.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Freq.Border.RightColor = System.Drawing.Color.Black
		Me.txt_Freq.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Freq.Border.TopColor = System.Drawing.Color.Black
		Me.txt_Freq.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
		Me.txt_Freq.Height = 0.1875!
		Me.txt_Freq.Left = 8.3125!
		Me.txt_Freq.Name = "txt_Freq"
		Me.txt_Freq.Style = ""
		Me.txt_Freq.Text = Nothing
		Me.txt_Freq.Top = 0.0625!
		Me.txt_Freq.Width = 0.9375!
		'
		'PageFooter
		'
		Me.PageFooter.Height = 0.25!
		Me.PageFooter.Name = "PageFooter"
		'
		'RptMedSumry
		'
		Me.MasterReport = False
		Me.PageSettings.Margins.Bottom = 0.5!
		Me.PageSettings.Margins.Left = 0.5!
		Me.PageSettings.Margins.Right = 0.5!
		Me.PageSettings.Margins.Top = 0.5!
		Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
		Me.PageSettings.PaperHeight = 11.0!
		Me.PageSettings.PaperWidth = 8.5!
		Me.PrintWidth = 10.0!
		Me.ScriptLanguage = "VB.NET"
		Me.Sections.Add(Me.PageHeader)
		Me.Sections.Add(Me.Detail)
		Me.Sections.Add(Me.PageFooter)
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
            "nt-size: 10pt; color: Black; ", "Normal"))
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
		CType(Me.lbl_Hdr9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lbl_Hdr10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_Time, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_StudName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_Grade, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_Gender, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_Medication, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_StartDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_DiscDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_Strength, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_Dosage, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txt_Freq, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub

End Class
