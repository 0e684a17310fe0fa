' Prints a sub-report with one compact block per linked contact: a name, a stacked list of phone
' numbers, a type label, and an optional e-mail line underneath. At ReportStart, the selection
' string in Tag loads the shared rpt_clinks list, the report is cancelled if that list is empty,
' and the list is sorted. Each Detail_Format then reads rpt_clinks(CurrentIndex) and fills the
' four text boxes. The field infoHt holds txt_Info's designed height across rows. Option Compare
' Text makes the "=" tests on contact type case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel

Imports NAV4_DBAcc

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class RptSubContactsAbbr

#Region " ActiveReports Designer generated code "

    Inherits NABaseSubRpt                       ' ANY report added to the desktop MUST derive from NABaseRpt!

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private ARcomponents As  System.ComponentModel.IContainer
    ''' <summary>
    ''' Disposes the designer container only on an explicit dispose, then lets the base report
    ''' release its own resources.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptSubContactsAbbr))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.txt_Name = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Phones = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Type = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.txt_Info = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Phones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Name, Me.txt_Phones, Me.txt_Type, Me.txt_Info})
        Me.Detail.Height = 0.376!
        Me.Detail.Name = "Detail"
        '
        'txt_Name
        '
        Me.txt_Name.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Name.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Name.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Name.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Name.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Name.Height = 0.1875!
        Me.txt_Name.Left = 0.0!
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Style = ""
        Me.txt_Name.Text = Nothing
        Me.txt_Name.Top = 0.0!
        Me.txt_Name.Width = 2.5!
        '
        'txt_Phones
        '
        Me.txt_Phones.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Phones.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Phones.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Phones.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Phones.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Phones.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Phones.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Phones.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Phones.Height = 0.1875!
        Me.txt_Phones.Left = 2.625!
        Me.txt_Phones.Name = "txt_Phones"
        Me.txt_Phones.Style = ""
        Me.txt_Phones.Text = Nothing
        Me.txt_Phones.Top = 0.0!
        Me.txt_Phones.Width = 1.625!
        '
        'txt_Type
        '
        Me.txt_Type.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Type.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Type.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Type.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Type.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Type.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Type.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Type.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Type.Height = 0.1875!
        Me.txt_Type.Left = 4.375!
        Me.txt_Type.MultiLine = False
        Me.txt_Type.Name = "txt_Type"
        Me.txt_Type.Style = ""
        Me.txt_Type.Text = Nothing
        Me.txt_Type.Top = 0.0!
        Me.txt_Type.Width = 0.9375!
        '
        'txt_Info
        '
        Me.txt_Info.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Info.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Info.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Info.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Info.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Info.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Info.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Info.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Info.CanShrink = True
        Me.txt_Info.Height = 0.1875!
        Me.txt_Info.Left = 2.0!
        Me.txt_Info.Name = "txt_Info"
        Me.txt_Info.Style = ""
        Me.txt_Info.Text = Nothing
        Me.txt_Info.Top = 0.1875!
        Me.txt_Info.Width = 3.3125!
        '
        'RptSubContactsAbbr
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 5.375!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight" &
                    ": normal; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: i" &
                    "talic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Phones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Info, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents txt_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Phones As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Type As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Info As GrapeCity.ActiveReports.SectionReportModel.TextBox

#End Region

    ' --------------TO Handle "Print Summary Page" in UI when Butt_PrtSummary_Click invoked-------------------
    'NOTE: For Summary pages (MasterReport=False) CAUTION: More than ONE algorithm seems to invoke this event !!!
    ' So, many times the Summary page can be set up many times; even though the other (1st real) event only
    ' happens once in a multi-page report (each in their own Section Group, SG).

    Private infoHt As Single

    ''' <summary>
    ''' The caller must put the selection string in Tag before running; any failure here goes to
    ''' Err_Hndler instead of stopping the report.
    ''' </summary>
    Private Sub RptSubContactsAbbr_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
        ' Streamlined 2016-05-27
        Try
            Dim selString As String = Me.Tag.ToString
            rpt_clinks.Clear()
            Dim cnt As Integer = rpt_clinks.Load_col(selString)
            MyBase.RecordCount = cnt                    ' Not really needed -- set automatically from length of generic list
            If naTrace Then
                Logit.LogMulti("RptSubContactsAbbr:Start - Selection='" & selString & "'; Count=" & cnt.ToString)
            End If
            ' Captured only once, because Detail_Format sets txt_Info.Height to 0 for rows without
            ' e-mail, and this event may fire again after that.
            If infoHt = 0 Then infoHt = Me.txt_Info.Height
            ' Have the BaseRev tbl be a single ID
            If cnt > 0 Then
                ' Uses the first record's Source_Key as it is before sorting, so which key is used
                ' depends on Load_col's order.
                Share_Rpts.Update_RevTbl(rpt_clinks(0).Source_Key, -81, -1, Me.ReportData)
            Else
                ' An empty selection cancels the whole sub-report, so Detail_Format never runs
                ' with an empty list.
                Me.Cancel()
                Return
            End If

            rpt_clinks.Sort(4S)
            ' Reset from the sorted list so that the index guard in Detail_Format matches the list
            ' length.
            RecordCount = rpt_clinks.Count

        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptSubContactsAbbr:ReportStart")
        End Try


    End Sub


    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Dim contactRec As ContLink = Nothing            ' NOTE: this one is not included in the standard template code
        Try
            ' Out-of-range indices blank every box and collapse the info line, so no leftover text
            ' from an earlier row prints.
            If (Me.CurrentIndex < 0 OrElse Me.CurrentIndex >= Me.RecordCount) Then
                Me.txt_Type.Text = ""
                Me.txt_Name.Text = ""
                Me.txt_Phones.Text = ""
                Me.txt_Info.Text = ""
                Me.txt_Info.Height = 0.0
                Return
            End If
            ' Restores the designed height first, because the last row may have shrunk it to zero.
            Me.txt_Info.Height = infoHt

            contactRec = rpt_clinks(CurrentIndex)
            Dim nTyp As String = contactRec.Contact_Type
            Dim isTch As Boolean = False
            Dim isFam As Boolean = False
            Dim tRec As Teacher = Nothing
            ' For a teacher, the type label is left blank and the teacher record is looked up by
            ' the same Source_Key.
            If String.Compare(nTyp, "Teacher", True) = 0 Then
                nTyp = ""
                isTch = True
                isFam = False
                tRec = Teacherlst_All.Get_Teacher_Rec(contactRec.Source_Key)
            ElseIf nTyp = "Mother" OrElse
                    nTyp = "Father" OrElse
                    nTyp = "Guardian" OrElse
                    nTyp = "Emergency" OrElse
                    nTyp = "Emergency+" Then
                ' Only these family types show home and cell numbers, and only they can get the
                ' lives-with marker.
                isFam = True
            End If
            Me.txt_Type.Text = nTyp

            contactRec.Get_Data()
            Dim cont As Contact = contactRec.ContactData
            Dim cnam As String = cont.FullName
            ' A family contact who lives with the person gets a "*" prefix, so "Ann Lee" prints as
            ' "*Ann Lee".
            If cont.LivesWith AndAlso Not isTch Then
                If isFam Then cnam = "*" & cnam
            End If
            ' Falls back to the teacher record's name, though the Name box is blanked for teachers
            ' just below.
            If isTch AndAlso cnam.Length = 0 Then
                cnam = tRec.FullName
            End If
            If isTch Then
                Me.txt_Name.Text = ""
            Else
                Me.txt_Name.Text = cnam
            End If
            ' Example for a family contact with home 555-1000, office 555-2000 and ext 12:
            ' "555-1000 (H)", CRLF, "555-2000 x12 (W)". A CRLF is added only between entries,
            ' never before the first one.
            Dim pstr As String = ""
            ' for legacy reasons the home phone (number) is always present; thus use only if lives with
            If isFam OrElse isTch Then
                cnam = cont.Home_Phone.Trim
                If cnam.Length > 0 Then
                    pstr = cnam & " (H)"
                End If
            End If
            ' Office, pager and fax numbers are listed for every contact type, not just family and
            ' teachers.
            cnam = cont.Office_Phone.Trim
            If cnam.Length > 0 Then
                If pstr.Length > 0 Then pstr &= CRLF
                pstr &= cnam                            ' work
                cnam = cont.Office_Phone_ext.Trim
                If cnam.Length > 0 Then
                    pstr &= " x" & cnam
                End If
                pstr &= " (W)"
            End If
            ' for legacy reasons the mobile phone (number) is always present; thus use only if lives with [hide non-lives-with parents]
            If isFam OrElse isTch Then
                cnam = cont.Cell_Phone.Trim
                If cnam.Length > 0 Then
                    If pstr.Length > 0 Then pstr &= CRLF
                    pstr &= cnam & " (C)"               ' cell
                End If
            End If
            cnam = cont.Pager.Trim
            If cnam.Length > 0 Then
                If pstr.Length > 0 Then pstr &= CRLF
                pstr &= cnam & " (P)"                   ' pager
            End If
            cnam = cont.Fax.Trim
            If cnam.Length > 0 Then
                If pstr.Length > 0 Then pstr &= CRLF
                pstr &= cnam & " (F)"                   ' fax
            End If
            Me.txt_Phones.Text = pstr
            cnam = cont.Email.Trim
            If cnam.Length > 0 Then
                cnam = "E-mail: " & cnam
            End If
            ' The info line is shown only when an e-mail exists; otherwise it is hidden with zero
            ' height so the shrinkable Detail section closes the gap.
            If cnam.Length > 0 Then
                Me.txt_Info.Height = 0.1875
                Me.txt_Info.Visible = True
                Me.txt_Info.Text = cnam
            Else
                Me.txt_Info.Height = 0.0
                Me.txt_Info.Visible = False
                Me.txt_Info.Text = ""
            End If


            cont = Nothing
            contactRec = Nothing
        Catch ex As Exception
            ' Errors are reported together with the user-cancel flag, and the row keeps whatever
            ' was set before the failure.
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptSubContactsAbbr:Detail")
        End Try
    End Sub
End Class
