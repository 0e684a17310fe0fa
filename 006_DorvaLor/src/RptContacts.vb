Option Compare Text

Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc

''' <summary>
''' Student Contacts (Contacts) and Teachers List (Teachers, SubReportNo 2): one name per record,
''' with its contacts listed under it by RptSubContacts. A teacher's key comes as Student_Key.
''' </summary>
Public Class RptContacts
    Inherits NABaseRpt

    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents PageHeader As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents PageFooter As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Friend WithEvents lbl_Hdr1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lbl_Hdr2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Friend WithEvents lin_Header2 As GrapeCity.ActiveReports.SectionReportModel.Line
    Friend WithEvents txt_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents SubRptContacts As GrapeCity.ActiveReports.SectionReportModel.SubReport
    Friend WithEvents lbl_footnote As GrapeCity.ActiveReports.SectionReportModel.Label

    ''' <summary>
    ''' Student_Key values already printed in this run; ReportStart empties it, so a rerun of the
    ''' report starts with no keys.
    ''' </summary>
    Private unqs As List(Of Integer)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PageHeader = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.lbl_Hdr1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lbl_Hdr2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.lin_Header2 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Name = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.SubRptContacts = New GrapeCity.ActiveReports.SectionReportModel.SubReport()
        Me.PageFooter = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        Me.lbl_footnote = New GrapeCity.ActiveReports.SectionReportModel.Label()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageHeader.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_Hdr1, Me.lbl_Hdr2, Me.lin_Header2})
        Me.PageHeader.Height = 1.010417!
        Me.PageHeader.Name = "PageHeader"
        Me.lbl_Hdr1.Height = 0.1875!
        Me.lbl_Hdr1.Left = 0.0625!
        Me.lbl_Hdr1.Name = "lbl_Hdr1"
        Me.lbl_Hdr1.Style = "font-weight: bold; "
        Me.lbl_Hdr1.Text = "Name"
        Me.lbl_Hdr1.Top = 0.8125!
        Me.lbl_Hdr1.Width = 2.0!
        Me.lbl_Hdr2.Height = 0.1875!
        Me.lbl_Hdr2.Left = 2.0625!
        Me.lbl_Hdr2.Name = "lbl_Hdr2"
        Me.lbl_Hdr2.Style = "font-weight: bold; "
        Me.lbl_Hdr2.Text = "Contact Name / Address / City / Zip / Phone #s / Type"
        Me.lbl_Hdr2.Top = 0.8125!
        Me.lbl_Hdr2.Width = 5.375!
        Me.lin_Header2.LineWeight = 1.0!
        Me.lin_Header2.Name = "lin_Header2"
        Me.lin_Header2.X1 = 0.0625!
        Me.lin_Header2.X2 = 7.4375!
        Me.lin_Header2.Y1 = 1.0!
        Me.lin_Header2.Y2 = 1.0!
        Me.Detail.CanShrink = True
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Name, Me.SubRptContacts})
        Me.Detail.Height = 0.5!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        Me.txt_Name.Height = 0.1875!
        Me.txt_Name.Left = 0.0625!
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Style = "font-weight: bold; "
        Me.txt_Name.Text = Nothing
        Me.txt_Name.Top = 0.0625!
        Me.txt_Name.Width = 7.375!
        Me.SubRptContacts.CloseBorder = False
        Me.SubRptContacts.Height = 0.1875!
        Me.SubRptContacts.Left = 0.125!
        Me.SubRptContacts.Name = "SubRptContacts"
        Me.SubRptContacts.Report = Nothing
        Me.SubRptContacts.Top = 0.25!
        Me.SubRptContacts.Width = 7.3!
        Me.PageFooter.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.lbl_footnote})
        Me.PageFooter.Height = 0.25!
        Me.PageFooter.Name = "PageFooter"
        Me.lbl_footnote.Height = 0.1875!
        Me.lbl_footnote.Left = 2.0!
        Me.lbl_footnote.Name = "lbl_footnote"
        Me.lbl_footnote.Style = "font-size: 8pt; "
        Me.lbl_footnote.Text = "* = Lives with"
        Me.lbl_footnote.Top = 0.0625!
        Me.lbl_footnote.Width = 1.25!
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.5!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Private Sub RptContacts_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        unqs = New List(Of Integer)
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Dim ky As Integer
        Dim nm As String
        Dim sel As String

        Try
            If dr Is Nothing Then Exit Sub

            ' The joins can repeat a person; each one prints once.
            ky = drInt(dr, "Student_Key")
            ' A key seen before sets only NextRecord, so the row is passed over without printing
            ' the section or moving the layout.
            If unqs.Contains(ky) Then
                LayoutAction = LayoutAction.NextRecord
                Exit Sub
            End If
            unqs.Add(ky)
            ' It is raised only for a key's first row, so repeated rows are not counted.
            CurrentRecord += 1

            nm = SharedFns.Bld_Name(drStr(dr, "Last_Name").Trim, drStr(dr, "First_Name").Trim, drStr(dr, "Middle_Initial").Trim)
            ' For key 42 on the Teachers List the filter becomes "Source_Key = 42 And Source_Type
            ' = 'T'"; any other SubReportNo gets 'S'.
            sel = "Source_Key = " & ky.ToString
            If ReportData.SubReportNo = 2 Then
                ' Teachers List: the teacher's own contacts, with the grade taught.
                If drStr(dr, "Grade").Trim.Length > 0 Then nm &= " (Grade " & drStr(dr, "Grade").Trim & ")"
                sel &= " And Source_Type = 'T'"
            Else
                sel &= " And Source_Type = 'S'"
            End If
            txt_Name.Text = nm

            ' A subreport is attached only when Contact_Keys has rows for the filter; otherwise
            ' Report is set to Nothing, so the previous person's contacts are not left on this
            ' record.
            If DB_Access.RowsExist(NA_Globals.DBType, "Contact_Keys", sel) Then
                Dim sr As New RptSubContacts()
                sr.ReportData = ReportData
                ' The filter reaches RptSubContacts through Tag, and ReportData is passed along
                ' with it.
                sr.Tag = sel
                SubRptContacts.Report = sr
            Else
                SubRptContacts.Report = Nothing
            End If
            ' Together these flags print this section, move the layout down and go on to the next
            ' record.
            LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
        Catch ex As Exception
            ' Any failure in formatting this record is passed to Err_Hndler with
            ' ReportData.UserCancelled.
            Err_Hndler(ex, ReportData.UserCancelled, "RptContacts:Detail")
        End Try
    End Sub
End Class
