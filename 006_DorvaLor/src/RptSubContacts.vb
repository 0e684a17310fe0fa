' Prints one row per contact link for the selection held in Tag: its type, name, address, city,
' zip, phones and a wrapped line of e-mail and notes. ReportStart loads rpt_clinks, records a mark
' through Update_RevTbl, sorts the list and sets RecordCount, or cancels the subreport when
' nothing loads. Detail_Format then reads rpt_clinks(CurrentIndex) for each row and builds the
' text for every box. infoHt carries txt_Info's designed height between the two handlers, so a row
' whose info box was collapsed to zero can be restored on the next row. Option Compare Text makes
' the plain = string tests below case-insensitive.
Option Compare Text
Imports NAV4_DBAcc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class RptSubContacts
    Inherits NABaseSubRpt

    ' RptSubContacts Reports the info on a contact:
    '   Type,Name,Address,City,Zip,Phones,Info (Home, Office, ext#, Cell, Pager, Fax, Email, Notes
    ' As of June 2008 -- Teacher Notes are only included if the contact type = teacher

    Private ARcomponents As System.ComponentModel.IContainer
    Private WithEvents Detail As GrapeCity.ActiveReports.SectionReportModel.Detail

    ''' <summary>
    ''' Designer height of txt_Info (0.1875), captured once in ReportStart; Detail_Format zeroes the
    ''' box for empty rows and resets it from this value.
    ''' </summary>
    Private infoHt As Single

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container is disposed only on an explicit Dispose call, not from
        ' finalization.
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RptSubContacts))
        Me.Detail = New GrapeCity.ActiveReports.SectionReportModel.Detail
        Me.txt_Name = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Address = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_City = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Zip = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Phones = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Type = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        Me.txt_Info = New GrapeCity.ActiveReports.SectionReportModel.TextBox
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Address, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_City, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Zip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Phones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.txt_Name, Me.txt_Address, Me.txt_City, Me.txt_Zip, Me.txt_Phones, Me.txt_Type, Me.txt_Info})
        Me.Detail.Height = 0.4479167!
        Me.Detail.KeepTogether = True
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
        Me.txt_Name.Top = 0.0625!
        Me.txt_Name.Width = 1.5!
        '
        'txt_Address
        '
        Me.txt_Address.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Address.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Address.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Address.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Address.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Address.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Address.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Address.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Address.Height = 0.1875!
        Me.txt_Address.Left = 1.5625!
        Me.txt_Address.Name = "txt_Address"
        Me.txt_Address.Style = ""
        Me.txt_Address.Text = Nothing
        Me.txt_Address.Top = 0.0625!
        Me.txt_Address.Width = 1.4375!
        '
        'txt_City
        '
        Me.txt_City.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_City.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_City.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_City.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_City.Border.RightColor = System.Drawing.Color.Black
        Me.txt_City.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_City.Border.TopColor = System.Drawing.Color.Black
        Me.txt_City.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_City.Height = 0.1875!
        Me.txt_City.Left = 3.0625!
        Me.txt_City.Name = "txt_City"
        Me.txt_City.Style = ""
        Me.txt_City.Text = Nothing
        Me.txt_City.Top = 0.0625!
        Me.txt_City.Width = 1.0!
        '
        'txt_Zip
        '
        Me.txt_Zip.Border.BottomColor = System.Drawing.Color.Black
        Me.txt_Zip.Border.BottomStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Zip.Border.LeftColor = System.Drawing.Color.Black
        Me.txt_Zip.Border.LeftStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Zip.Border.RightColor = System.Drawing.Color.Black
        Me.txt_Zip.Border.RightStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Zip.Border.TopColor = System.Drawing.Color.Black
        Me.txt_Zip.Border.TopStyle = GrapeCity.ActiveReports.BorderLineStyle.None
        Me.txt_Zip.Height = 0.1875!
        Me.txt_Zip.Left = 4.125!
        Me.txt_Zip.MultiLine = False
        Me.txt_Zip.Name = "txt_Zip"
        Me.txt_Zip.Style = ""
        Me.txt_Zip.Text = Nothing
        Me.txt_Zip.Top = 0.0625!
        Me.txt_Zip.Width = 0.625!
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
        Me.txt_Phones.Left = 4.8125!
        Me.txt_Phones.Name = "txt_Phones"
        Me.txt_Phones.Style = ""
        Me.txt_Phones.Text = Nothing
        Me.txt_Phones.Top = 0.0625!
        Me.txt_Phones.Width = 1.4375!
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
        Me.txt_Type.Left = 6.3125!
        Me.txt_Type.MultiLine = False
        Me.txt_Type.Name = "txt_Type"
        Me.txt_Type.Style = ""
        Me.txt_Type.Text = Nothing
        Me.txt_Type.Top = 0.0625!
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
        Me.txt_Info.Left = 1.5!
        Me.txt_Info.Name = "txt_Info"
        Me.txt_Info.Style = ""
        Me.txt_Info.Text = Nothing
        Me.txt_Info.Top = 0.25!
        Me.txt_Info.Width = 5.75!
        '
        'RptSubContacts
        '
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.3!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                    "l; font-size: 10pt; color: Black; ", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic; ", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
        CType(Me.txt_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Address, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_City, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Zip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Phones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Type, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_Info, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents txt_Name As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Address As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_City As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Zip As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Phones As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Type As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Friend WithEvents txt_Info As GrapeCity.ActiveReports.SectionReportModel.TextBox

    ''' <summary>
    ''' Loads, marks and sorts the contact links before any Detail_Format call, so the row handler
    ''' can index the list directly.
    ''' </summary>
    Private Sub RptSubContacts_ReportStart(sender As Object, e As System.EventArgs) Handles Me.ReportStart
        Try
            ' Tag must hold the selection string passed to Load_col; if Tag is Nothing, ToString
            ' throws and the Catch below reports it.
            Dim sel As String = Tag.ToString
            Dim n As Integer

            rpt_clinks.Clear()
            n = rpt_clinks.Load_col(sel)
            ' Set right away so the count is available to the trace and to any row that formats
            ' before the sort finishes.
            RecordCount = n
            If naTrace Then
                Logit.LogMulti("RptSubContacts:Start - Selection='" & sel & _
                        "'; Count=" & n.ToString)
            End If

            ' Cached only while still zero, so a height of zero left on txt_Info by an earlier
            ' Detail_Format run never replaces the designed height.
            If infoHt = 0 Then
                infoHt = txt_Info.Height
            End If

            If n > 0 Then
                ' The key comes from the first record as loaded, before the sort below can reorder
                ' the list.
                'lets mark the rpt_set to remember we were here...
                Update_RevTbl(rpt_clinks(0).Source_Key, -81, -1, ReportData)

            Else
                ' With no links, the subreport is cancelled and Exit Sub skips the sort and the
                ' second count.
                Cancel()
                Exit Sub
            End If

            'sort the list and fetch the recordcount
            rpt_clinks.Sort(4)
            ' Refreshed from the list itself after the sort, which is the count Detail_Format
            ' checks indexes against.
            RecordCount = rpt_clinks.Count
        Catch ex As Exception
            ' Any failure while loading is passed to Err_Hndler with this handler's name for
            ' context.
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubContacts:ReportStart")
        End Try
    End Sub

    ''' <summary>
    ''' Fills one detail row from the link at CurrentIndex, choosing which phones and notes to show
    ''' by contact type.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As System.EventArgs) Handles Detail.Format
        Dim A_Type, A_Text, B_Text As String
        Dim IsTch As Boolean
        Dim IsFam As Boolean
        Dim TchRec As Teacher = Nothing 'added June 2008
        Try
            ' An index outside 0 to RecordCount-1 blanks every box and collapses txt_Info, so the
            ' shrinkable Detail section prints an empty, short row.
            If CurrentIndex < 0 OrElse _
               CurrentIndex >= RecordCount Then
                txt_Type.Text = ""
                txt_Name.Text = ""
                txt_Address.Text = ""
                txt_City.Text = ""
                txt_Zip.Text = ""
                txt_Phones.Text = ""
                txt_Info.Text = ""
                txt_Info.Height = 0
            Else
                'set to a default height of '.1875' in case last pass was 0
                txt_Info.Height = infoHt
                'get the fields
                With rpt_clinks(CurrentIndex)
                    'set the fields in DetailFormat
                    A_Type = .Contact_Type
                    IsTch = False
                    ' A Teacher contact shows a blank type and sets IsTch. The name is then left
                    ' out, and the teacher's own notes can stand in for empty contact notes.
                    If String.Compare(A_Type, "Teacher", True) = 0 Then
                        A_Type = ""
                        IsTch = True
                        IsFam = False
                        TchRec = Teacherlst_All.Get_Teacher_Rec(.Source_Key) 'added June 2008
                    Else
                        'added Father & Mother 07/09/2011
                        IsFam = (A_Type = "Mother" OrElse _
                            A_Type = "Father" OrElse A_Type = "Guardian" OrElse _
                            A_Type = "Emergency" OrElse A_Type = "Emergency+")
                    End If
                    ' IsFam covers Mother, Father, Guardian, Emergency and Emergency+, matched
                    ' case-insensitively through Option Compare Text; only family and teacher rows
                    ' show home and cell phones.
                    txt_Type.Text = A_Type

                    'get the data
                    .Get_Data()
                    ' ContactData is read only after Get_Data has run for this link.
                    Dim p As Contact = .ContactData
                    B_Text = p.FullName
                    'If the contact contact lives with the child...then flag it
                    If p.LivesWith AndAlso Not IsTch _
                       Then

                        ' A family contact who lives with the child gets a leading star, so a name
                        ' N prints as *N; teacher rows never get the star.
                        If IsFam Then
                            B_Text = "*" & B_Text
                        End If
                    End If
                    If IsTch AndAlso B_Text.Length = 0 Then
                        'if no 'lives with' contact is specified
                        'then use the 'Primary Contact' if specified.
                        B_Text = TchRec.FullName
                    End If

                    ' Teacher rows always print a blank name, whatever B_Text holds at this point.
                    If IsTch Then
                        'No Contact Name based on Contacht Links if the Source is a Teacher (June 2008)
                        txt_Name.Text = ""
                    Else
                        txt_Name.Text = B_Text
                    End If

                    A_Text = p.Address1.Trim
                    B_Text = p.Address2.Trim
                    ' Address lines are merged: Address2 alone is used when Address1 is blank,
                    ' both become two CRLF-separated lines, and two blanks give an empty box.
                    If A_Text.Length = 0 Then
                        If B_Text.Length > 0 Then
                            A_Text = B_Text
                        End If
                    ElseIf B_Text.Length > 0 Then
                        A_Text = A_Text & CRLF & B_Text
                    End If
                    txt_Address.Text = A_Text

                    txt_City.Text = p.City
                    txt_Zip.Text = p.Zip

                    'put phone numbers inside parentheses and seperate w/ crlf
                    A_Text = ""
                    ' Phones print in the order H, W, C, P, F, one per line with CRLF only between
                    ' entries. For example, home 555-1000 and office 555-2000 with extension 12
                    ' give "555-1000 (H)" and then "555-2000 x12 (W)".
                    If IsFam OrElse IsTch Then
                        B_Text = p.Home_Phone.Trim
                        If B_Text.Length > 0 Then
                            A_Text = B_Text & " (H)"
                        End If
                    End If

                    '-- always display office number
                    B_Text = p.Office_Phone.Trim
                    If B_Text.Length > 0 Then
                        If A_Text.Length > 0 Then
                            A_Text = A_Text & CRLF
                        End If
                        A_Text = A_Text & B_Text
                        ' An extension prints only when an office number exists; an extension on
                        ' its own is dropped.
                        B_Text = p.Office_Phone_ext.Trim
                        If B_Text.Length > 0 Then
                            A_Text = A_Text & " x" & B_Text
                        End If
                        A_Text = A_Text & " (W)"
                    End If

                    If IsFam OrElse IsTch Then
                        B_Text = p.Cell_Phone.Trim
                        If B_Text.Length > 0 Then
                            If A_Text.Length > 0 Then
                                A_Text = A_Text & CRLF
                            End If
                            A_Text = A_Text & B_Text & " (C)"
                        End If
                    End If

                    B_Text = p.Pager.Trim
                    If B_Text.Length > 0 Then
                        If A_Text.Length > 0 Then
                            A_Text = A_Text & CRLF
                        End If
                        A_Text = A_Text & B_Text & " (P)"
                    End If

                    B_Text = p.Fax.Trim
                    If B_Text.Length > 0 Then
                        If A_Text.Length > 0 Then
                            A_Text = A_Text & CRLF
                        End If
                        A_Text = A_Text & B_Text & " (F)"
                    End If

                    txt_Phones.Text = A_Text

                    'put email and bio note together...
                    B_Text = p.Email.Trim
                    If B_Text.Length > 0 Then
                        B_Text = "E-mail: " & B_Text
                    End If
                    'remove starred notes that are NOT destined for the printer
                    A_Text = RemoveStarredText(p.Notes.Trim).Trim
                    ' Starred text is stripped from the notes before printing. A teacher row falls
                    ' back to the teacher record's notes when the contact notes are empty and
                    ' shows them with no label. Other rows prefix the notes with "Notes: ". In
                    ' both cases any e-mail line comes first.
                    If IsTch Then
                        'for Teacher Type add final 'general' comments (In addition to 'specific' Notes set above)
                        If A_Text.Length = 0 Then A_Text = RemoveStarredText(TchRec.Notes.Trim).Trim 'final general comments (added June 2008)
                        If B_Text.Length > 0 AndAlso A_Text.Length > 0 Then
                            'other info and A_Text
                            B_Text = B_Text & CRLF & A_Text
                        ElseIf A_Text.Length > 0 Then
                            B_Text = A_Text
                        End If
                    Else
                        If B_Text.Length > 0 AndAlso A_Text.Length > 0 Then
                            'other info and A_Text
                            B_Text = B_Text & CRLF & "Notes: " & A_Text
                        ElseIf A_Text.Length > 0 Then
                            B_Text = "Notes: " & A_Text
                        End If
                    End If


                    ' With text, the info box is reset to one line height and can still grow; with
                    ' none, it is hidden and zero height, so CanShrink closes the gap under the
                    ' row.
                    If B_Text.Length > 0 Then
                        txt_Info.Height = 0.1875
                        txt_Info.Visible = True
                        txt_Info.Text = B_Text
                    Else
                        txt_Info.Height = 0
                        txt_Info.Visible = False
                        txt_Info.Text = ""
                    End If
                    p = Nothing
                End With
            End If

        Catch ex As Exception
            ' Errors while formatting a row go to the same handler with this section's name for
            ' context.
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubContacts:Detail")
        End Try
    End Sub

End Class
