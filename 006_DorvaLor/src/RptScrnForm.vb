' Fills one detail row per student on a screening report, copying fields from the data row dr into
' name, grade, birth date, ID and teacher boxes. ReportStart runs first and adjusts the header by
' school state. When SubReportNo is 1, Detail_Format prints blank fill-in rows instead, counting
' them in CurrentRecord. Otherwise it compares each row's key with prevStudKey, kept across calls,
' to suppress back-to-back duplicates.
Option Compare Text
#Region "Imports statements"

Imports System.Data.SqlClient
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export.Pdf
Imports NAV4_DBAcc
#End Region

Public Class RptScrnForm
    Private prevStudKey As Integer
    Private Sub RptScrnForm_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Texas schools get header 7 relabelled; all other states hide the Line9 divider instead.
        If RptStuf.Lcl_School.State = "TX" Then
            lbl_Hdr7.Text = "Spinal/AN"
        Else
            Line9.Visible = False
        End If
    End Sub
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Try
            If dr Is Nothing Then Exit Sub

            ' For the blank form, once CurrentRecord passes 10 the record is consumed without
            ' printing and StopReading ends the data read, capping the number of blank rows.
            If ReportData.SubReportNo = 1 AndAlso CurrentRecord > 10 Then
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                StopReading = True
                Exit Sub
            ElseIf ReportData.SubReportNo = 1 Then
                ' Underscore runs print as lines to write on; Student_ID is emptied rather than
                ' underlined.
                txt_StudentName.Text = "_______________________"
                txt_Grade.Text = "_____"
                txt_Student_ID.Text = ""
                txt_TeacherName.Text = "_______________________"
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                CurrentRecord += 1
                Exit Sub
            End If

            ' prevStudKey holds the last printed Student_Key, so only back-to-back repeats are skipped.
            ' Advancing without PrintSection prints nothing for the repeat. Since prevStudKey starts at 0,
            ' a first record whose key is 0 would also be skipped.
            If prevStudKey = GenDB.drInt(dr, "Student_Key") Then
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.None

                Exit Sub
            Else
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                CurrentRecord += 1
                prevStudKey = GenDB.drInt(dr, "Student_Key")
            End If

            ' A Yr_Started_K of 0 is treated as no start year, so the grade prints empty instead
            ' of being calculated.
            Dim x As Integer = GenDB.drShrt(dr, "Yr_Started_K")
            Dim zGrade As String
            If x = 0 Then
                zGrade = ""
            Else
                x = SharedFns.Calc_Grade(x)
                zGrade = SharedFns.Convert_Grade(x)
            End If
            txt_Grade.Text = zGrade

            Dim dob As Date, zs As String
            dob = GenDB.drDat(dr, "Date_of_Birth")
            ' Birth dates before 1/3/1900 count as missing and print blank; other dates print as
            ' month without a leading zero, then two-digit day and year.
            If dob < #1/3/1900# Then
                zs = ""
            Else
                zs = GenDB.drDat(dr, "Date_of_Birth").ToString("M/dd/yy")
            End If
            txt_DOB.Text = zs

            Dim Ln_Txt As String = GenDB.drStr(dr, "Last_Name").Trim
            Dim Fn_Txt As String = GenDB.drStr(dr, "First_Name").Trim
            Dim M_Txt As String = GenDB.drStr(dr, "Middle_Initial").Trim
            zs = SharedFns.Bld_Name(Ln_Txt, Fn_Txt, M_Txt)
            txt_StudentName.Text = zs
            txt_Student_ID.Text = GenDB.drStr(dr, "Student_ID").Trim

            ' The T-prefixed columns fill the teacher box using the same Bld_Name formatting as
            ' the student name.
            Ln_Txt = GenDB.drStr(dr, "TLast_Name").Trim
            Fn_Txt = GenDB.drStr(dr, "TFirst_Name").Trim
            M_Txt = GenDB.drStr(dr, "TMiddle_Initial").Trim
            zs = SharedFns.Bld_Name(Ln_Txt, Fn_Txt, M_Txt)
            txt_TeacherName.Text = zs

        Catch ex As Exception
            ' An exception passes to Err_Hndler with the user-cancel flag, and any boxes not yet
            ' set keep their earlier text.
            Err_Hndler(ex, ReportData.UserCancelled, "RptScrnForm:Format")
        End Try
    End Sub
End Class
