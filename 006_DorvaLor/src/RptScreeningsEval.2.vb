' Builds a per-student screenings evaluation report. At report start it turns the date and type
' criteria into an extra filter, and at each page start it reloads the current student's
' screenings and hides every section with no result. ReportStart must run first, because it
' creates scrns and sets scrnDates and scrn_type, which PageStart reads. lastStudKey persists
' across pages, and showSect is a nine-character Y/N string with one position per section. When
' any position is still Y, the student is passed to Update_RevTbl with the review type and school
' number.
Option Compare Text
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc.clsGenericDB
Imports DorvaLor.Share_Rpts
Imports DorvaLor.Enums
Imports NAV4_DBAcc

Partial Public Class RptScreeningsEval
    Inherits NABaseRpt

    ''' <summary>
    ''' The setter trims leading and trailing spaces before storing the value in lclTypes, so the
    ''' getter returns the trimmed text.
    ''' </summary>
    Public Property Types As String
        Get
            Return lclTypes
        End Get
        Set(value As String)
            lclTypes = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' PageStart shows or hides each of these fields together with the rest of its section's
    ''' controls.
    ''' </summary>
    Private WithEvents lbl_BP_Date As Label
    Private WithEvents lbl_BP_Measure As Label
    Private WithEvents lbl_BP_NotesLbl As Label
    Private WithEvents lbl_BP_Hdr As Label
    Private WithEvents lbl_Spinal_Measure As TextBox
    Private WithEvents lbl_Spinal_Notes As TextBox
    Private WithEvents lbl_VisN_Notes As TextBox
    Private WithEvents lbl_VisF_Notes As TextBox
    Private WithEvents lbl_VisC_Notes As TextBox
    Private WithEvents lbl_Hear_Notes As TextBox
    Private WithEvents lbl_HtWt_Notes As TextBox
    Private WithEvents lbl_Acanth_Notes As TextBox
    Private WithEvents lbl_Dental_Notes As TextBox
    Private WithEvents lbl_BP_Notes As TextBox
    Private WithEvents lbl_Dental_Measure As TextBox

    Private Sub RptScreenings_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Only the Screening_Date and Screening_Type criteria are collected here; every other
        ' report criterion is left out of the extra filter.
        Dim sqlList As New sqlItems
        ShowRecordCount = False

        ' A value of 0 passes every section test in PageStart, so all nine sections are evaluated.
        scrn_type = 0
        ' This one collection is cleared and reloaded for each new student in PageStart.
        scrns = New NAV4_DBAcc.Screenings

        ' An empty scrnDates means PageStart filters on the student key alone.
        scrnDates = ""
        For ndx As Integer = 0 To ReportData.ReportCriteria.Count - 1
            ' Option Compare Text makes this match ignore case, so a column named "screening_date"
            ' also qualifies.
            If ReportData.ReportCriteria(ndx).ColumnName = "Screening_Date" Then
                sqlList.Add(ReportData.ReportCriteria(ndx))
            ElseIf ReportData.ReportCriteria(ndx).ColumnName = "Screening_Type" Then
                sqlList.Add(ReportData.ReportCriteria(ndx))
            End If
        Next

        ' With neither criterion present, scrnDates stays empty.
        If sqlList.Count > 0 Then
            scrnDates = sqlList.SQL_Where(ReportData)
            ' The first six characters are cut from the clause. A clause of six characters or
            ' fewer yields no extra filter and never reaches Substring.
            If scrnDates.Length > 6 Then
                scrnDates = scrnDates.Substring(6)
                ' The remainder is cleaned and prefixed so it can be appended directly. A student
                ' key of 123 then gives "Student_Key = 123 And " followed by the date/type
                ' conditions.
                scrnDates = " And " & scrnDates.Replace("|", "").Replace("Scr.", "")
            Else
                scrnDates = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Holds the key of the student whose screenings were last loaded. Loading and visibility work
    ''' therefore run once per student, not on every page.
    ''' </summary>
    Dim lastStudKey As Integer

    Private Sub RptScreeningsEval_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        ' Nothing is evaluated while dr is Nothing.
        If dr Is Nothing Then Exit Sub
        ' Each Y stands for one section, at positions 0 to 8: near, far and color vision, hearing,
        ' Ht/Wt, spinal, acanthosis, dental and blood pressure. A missing section turns its
        ' position to N.
        showSect = "YYYYYYYYY"
        ' The section work is skipped when the page belongs to the same student as the previous
        ' page.
        If lastStudKey <> drInt(dr, "Student_Key") Then
            lastStudKey = drInt(dr, "Student_Key")
            Dim sql As String
            sql = "Student_Key = " & lastStudKey.ToString

            ' Clearing before the load means the collection starts empty for this student.
            scrns.Clear()
            ' The student key condition comes first and the criteria filter from ReportStart is
            ' appended after it.
            scrns.Load_col(sql & scrnDates)
            Dim useSect As Boolean

            If scrn_type = 0 OrElse scrn_type = 1 Then
                ' The section shows only when the most recent near-vision screening returned
                ' belongs to this student. Otherwise all eight of its controls are hidden and
                ' position 0 is marked N.
                useSect = (MostRecentScrn(scrns, "Vision", "Near").Student_Key = lastStudKey)
                lbl_VisN_Hdr.Visible = useSect
                lbl_VisN_Concern.Visible = useSect
                lbl_VisN_Referred.Visible = useSect
                lbl_VisN_DateLbl.Visible = useSect
                lbl_VisN_Date.Visible = useSect
                lbl_VisN_Measure.Visible = useSect
                lbl_VisN_NotesLbl.Visible = useSect
                lbl_VisN_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Vision (Near) data for student " & lastStudKey.ToString)
                Else
                    ' Position 0 corresponds to near vision, the first section.
                    showSect = RepChar(showSect, 0, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Vision (Near) data for student " & lastStudKey.ToString)
                End If

                ' The far-vision test works like the near-vision one and records its result at
                ' position 1.
                useSect = (MostRecentScrn(scrns, "Vision", "Far").Student_Key = lastStudKey)
                lbl_VisF_Hdr.Visible = useSect
                lbl_VisF_Concern.Visible = useSect
                lbl_VisF_Referred.Visible = useSect
                lbl_VisF_DateLbl.Visible = useSect
                lbl_VisF_Date.Visible = useSect
                lbl_VisF_Measure.Visible = useSect
                lbl_VisF_NotesLbl.Visible = useSect
                lbl_VisF_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Vision (Far) data for student " & lastStudKey.ToString)
                Else
                    showSect = RepChar(showSect, 1, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Vision (Far) data for student " & lastStudKey.ToString)
                End If

                ' The color-vision test works the same way and records its result at position 2.
                useSect = (MostRecentScrn(scrns, "Vision", "Color").Student_Key = lastStudKey)
                lbl_VisC_Hdr.Visible = useSect
                lbl_VisC_Concern.Visible = useSect
                lbl_VisC_Referred.Visible = useSect
                lbl_VisC_DateLbl.Visible = useSect
                lbl_VisC_Date.Visible = useSect
                lbl_VisC_Measure.Visible = useSect
                lbl_VisC_NotesLbl.Visible = useSect
                lbl_VisC_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Vision (Color) data for student " & lastStudKey.ToString)
                Else
                    showSect = RepChar(showSect, 2, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Vision (Color) data for student " & lastStudKey.ToString)
                End If
            End If

            ' scrn_type 2 selects hearing alone. Its result is stored at position 3.
            If scrn_type = 0 OrElse scrn_type = 2 Then
                useSect = (MostRecentScrn(scrns, "Hearing", "").Student_Key = lastStudKey)
                lbl_Hear_Hdr.Visible = useSect
                lbl_Hear_Concern.Visible = useSect
                lbl_Hear_Referred.Visible = useSect
                lbl_Hear_DateLbl.Visible = useSect
                lbl_Hear_Date.Visible = useSect
                lbl_Hear_Measure.Visible = useSect
                lbl_Hear_NotesLbl.Visible = useSect
                lbl_Hear_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Hearing data for student " & lastStudKey.ToString)
                Else
                    showSect = RepChar(showSect, 3, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Hearing data for student " & lastStudKey.ToString)
                End If
            End If

            ' Ht/Wt uses scrn_type 4 and position 4 of showSect.
            If scrn_type = 0 OrElse scrn_type = 4 Then
                useSect = (MostRecentScrn(scrns, "Ht/Wt", "").Student_Key = lastStudKey)
                lbl_HtWt_Hdr.Visible = useSect
                lbl_HtWt_Concern.Visible = useSect
                lbl_HtWt_Referred.Visible = useSect
                lbl_HtWt_DateLbl.Visible = useSect
                lbl_HtWt_Date.Visible = useSect
                lbl_HtWt_Measure.Visible = useSect
                lbl_HtWt_NotesLbl.Visible = useSect
                lbl_HtWt_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Ht/Wt data for student " & lastStudKey.ToString)
                Else
                    showSect = RepChar(showSect, 4, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Ht/Wt data for student " & lastStudKey.ToString)
                End If
            End If

            ' Here the two numbers diverge: spinal is scrn_type 3 but position 5 of showSect. Keep
            ' both in mind when adding or reordering sections.
            If scrn_type = 0 OrElse scrn_type = 3 Then
                useSect = (MostRecentScrn(scrns, "Spinal", "").Student_Key = lastStudKey)
                lbl_Spinal_Hdr.Visible = useSect
                lbl_Spinal_Concern.Visible = useSect
                lbl_Spinal_Referred.Visible = useSect
                lbl_Spinal_DateLbl.Visible = useSect
                lbl_Spinal_Date.Visible = useSect
                lbl_Spinal_Measure.Visible = useSect
                lbl_Spinal_NotesLbl.Visible = useSect
                lbl_Spinal_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Spinal data for student " & lastStudKey.ToString)
                Else
                    showSect = RepChar(showSect, 5, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Spinal data for student " & lastStudKey.ToString)
                End If
            End If

            ' Acanthosis uses scrn_type 5 but position 6 of showSect.
            If scrn_type = 0 OrElse scrn_type = 5 Then
                useSect = (MostRecentScrn(scrns, "Acanthosis", "").Student_Key = lastStudKey)
                lbl_Acanth_Hdr.Visible = useSect
                lbl_Acanth_Concern.Visible = useSect
                lbl_Acanth_Referred.Visible = useSect
                lbl_Acanth_DateLbl.Visible = useSect
                lbl_Acanth_Date.Visible = useSect
                lbl_Acanth_Measure.Visible = useSect
                lbl_Acanth_NotesLbl.Visible = useSect
                lbl_Acanth_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Acanthosis data for student " & lastStudKey.ToString)
                Else
                    showSect = RepChar(showSect, 6, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Acanthosis data for student " & lastStudKey.ToString)
                End If
            End If

            ' Dental uses scrn_type 6 but position 7 of showSect.
            If scrn_type = 0 OrElse scrn_type = 6 Then
                useSect = (MostRecentScrn(scrns, "Dental", "").Student_Key = lastStudKey)
                lbl_Dental_Hdr.Visible = useSect
                lbl_Dental_Concern.Visible = useSect
                lbl_Dental_Referred.Visible = useSect
                lbl_Dental_DateLbl.Visible = useSect
                lbl_Dental_Date.Visible = useSect
                lbl_Dental_Measure.Visible = useSect
                lbl_Dental_NotesLbl.Visible = useSect
                lbl_Dental_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Dental data for student " & lastStudKey.ToString)
                Else
                    showSect = RepChar(showSect, 7, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Dental data for student " & lastStudKey.ToString)
                End If
            End If

            ' Blood pressure uses scrn_type 8 and position 8. No block here tests scrn_type 7.
            If scrn_type = 0 OrElse scrn_type = 8 Then
                useSect = (MostRecentScrn(scrns, "Blood Press", "").Student_Key = lastStudKey)
                lbl_BP_Hdr.Visible = useSect
                lbl_BP_Concern.Visible = useSect
                lbl_BP_Referred.Visible = useSect
                lbl_BP_DateLbl.Visible = useSect
                lbl_BP_Date.Visible = useSect
                lbl_BP_Measure.Visible = useSect
                lbl_BP_NotesLbl.Visible = useSect
                lbl_BP_Notes.Visible = useSect
                If useSect Then
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: Blood Pressure data for student " & lastStudKey.ToString)
                Else
                    showSect = RepChar(showSect, 8, "N"c)
                    If naTrace Then Logit.LogMulti("RptScreenings.Format: NO Blood Pressure data for student " & lastStudKey.ToString)
                End If
            End If

            ' The review table is updated only when at least one section kept its Y, that is, when
            ' the student has at least one screening shown. A student with all nine positions set
            ' to N is not recorded.
            If showSect.Contains("Y") Then Update_RevTbl(lastStudKey, ReportData.ReviewType, drShrt(dr, "School_No"), ReportData)
        End If

    End Sub
End Class
