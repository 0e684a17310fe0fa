' Fills one row per health-room visit in a subreport, taking visits from rpt_vsts by CurrentIndex
' and resolving each visit's key to a student, a staff member, the school or an archived teacher.
' ReportStart must run first: it creates the reusable lookup collections, derives Rpt_Type from
' the Tag and cancels the subreport when there are no visits. Detail_Format then fills the name,
' date, time and notes columns, and the notes depend on Rpt_Type: the first medication for type 2,
' nothing for type 3, and a description plus vital signs for type 10. Option Compare Text makes
' the = and <> string comparisons here ignore case.
Option Compare Text

Imports NAV4_DBAcc

Public Class RptSubVisitSumry
    Inherits NABaseSubRpt

    '-----------------------------------------------------------------------------------------------
    '   Rpt_Type - 1=normal, 2=meds given, 3=health room visits, 4=staff supervisor report (staff absence)

    Private Rpt_Type As Integer
    ''' <summary>
    ''' Lookup collections are created once in ReportStart and reused for every detail row, so each
    ''' row clears or reloads them before reading.
    ''' </summary>
    Private vst_meds As Visit_Meds
    Private stdnts As Students
    Private tmpTchrs As Teachers

    '-----------------------------------------------------------------------------------------------
    '   Procedure....: RptSubVisitSumry_ReportStart
    '-----------------------------------------------------------------------------------------------
    Private Sub RptSubVisitSumry_ReportStart(sender As Object, e As EventArgs) Handles MyClass.ReportStart
        vst_meds = New Visit_Meds
        stdnts = New Students
        tmpTchrs = New Teachers
        ' Only the remainder by 20 counts, so a Tag of "22" gives type 2 and "10" stays type 10;
        ' any value other than 2 or 3 takes the general notes path in Detail_Format.
        Rpt_Type = SharedFns.ParseInt(Me.Tag.ToString) Mod 20
        ' The notes column is hidden for type 3, so the name box is widened by the width of the
        ' hidden type label.
        If Rpt_Type = 3 Then            'Health Room report (old version)
            txt_Notes.Visible = False
            lbl_Type.Visible = False
            txt_StudName.Width = txt_StudName.Width + lbl_Type.Width
        End If

        ' RecordCount caps the rows Detail_Format will fill; CurrentIndex is compared against it
        ' on every row.
        RecordCount = rpt_vsts.Count
        If naTrace Then Logit.LogMulti("RptSubVisitSumry:Start - ReportType='" & Rpt_Type.ToString & "'; Count=" & RecordCount.ToString)

        ' With no visits the subreport is cancelled, so nothing prints and Detail_Format is not
        ' needed.
        If RecordCount = 0 Then
            Me.Cancel()
            Exit Sub
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    '   Procedure....: Detail_Format
    '-----------------------------------------------------------------------------------------------
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Dim Lcl_Vst As Visit_Log
        Dim Lcl_Cnt As Integer
        Dim Lcl_Str As String
        Try
            ' Leaving the Try here skips every column assignment, so the row keeps whatever text
            ' the controls already held.
            If CurrentIndex >= RecordCount Then Exit Try
            If rpt_vsts.Count = 0 Then Exit Sub

            Lcl_Vst = rpt_vsts(CurrentIndex)

            ' The collection is shared across rows, so it is cleared before loading the current
            ' visit's student.
            stdnts.Clear()
            Do_Events()
            Lcl_Cnt = stdnts.Load_col("Student_Key = " & Lcl_Vst.Student_Key.ToString, False)
            ' A visit key that matches no student is treated as a staff or school key in the Else
            ' branch below.
            If Lcl_Cnt > 0 Then
                With stdnts(0)
                    Lcl_Str = .FullName(False)
                    ' The second line shows ID and birth date, or whichever one is present; a
                    ' birth date counts only when it is after the cutoff literal.
                    If .Student_ID.Trim.Length > 0 AndAlso
                        .Date_of_Birth > #1/3/1900# Then
                        Lcl_Str = Lcl_Str & CRLF & .Student_ID & ", " & .Date_of_Birth.ToString("M/d/yy")
                    ElseIf .Student_ID.Trim.Length > 0 Then
                        Lcl_Str = Lcl_Str & CRLF & .Student_ID
                    ElseIf .Date_of_Birth > #1/3/1900# Then
                        Lcl_Str = Lcl_Str & CRLF & .Date_of_Birth.ToString("M/d/yy")
                    End If
                End With

                ' The revision table is updated only for visits matched to a student, using that
                ' student's school number.
                Update_RevTbl(Lcl_Vst.Student_Key, Lcl_Vst.Visit_No, stdnts(0).School_No, ReportData)     'Don't optimize report because this is not an original object
            Else
                ' Lcl_Cnt is reused here to hold the staff list index rather than a row count.
                Lcl_Cnt = Teacherlst_All.Get_Index(Lcl_Vst.Student_Key)
                If Lcl_Cnt > 0 Then
                    Lcl_Str = Teacherlst_All(Lcl_Cnt).FullName
                    If Rpt_Type <> 10 Then          'Nurse log report does not care this is 'staff'
                        Lcl_Str = Lcl_Str & " (staff)"
                    End If

                ElseIf Lcl_Vst.Student_Key = Lcl_School.School_No Then
                    Lcl_Str = "Administration"

                Else
                    tmpTchrs.Clear()
                    ' As a last resort the key is looked up among teachers not in the current
                    ' staff list; if exactly one is found it is labelled archived, otherwise the
                    ' name is blank.
                    If tmpTchrs.Get_Teacher(Lcl_Vst.Student_Key) = 1 Then
                        Lcl_Str = tmpTchrs(0).FullName & " (Archived)"
                    Else
                        Lcl_Str = ""
                    End If
                End If
            End If
            txt_StudName.Text = Lcl_Str

            ' Type 3 hides lbl_Type in ReportStart, so its text is not set.
            If Rpt_Type <> 3 Then            'Old Health Room report
                lbl_Type.Text = Lcl_Vst.Visit_Type
            End If

            Lcl_Str = Lcl_Vst.Visit_Date.ToString("M/dd/yy")
            ' A revised visit gets a second line with ">" and the last-changed date.
            If Lcl_Vst.Revision_No > 0 Then
                Lcl_Str = Lcl_Str & CRLF & ">" & Lcl_Vst.Last_Changed.ToString("M/dd/yy")
            End If
            lbl_Date.Text = Lcl_Str

            ' The letters A, P and M and spaces are removed, so a formatted time like "1:05 PM"
            ' prints as "1:05".
            Lcl_Str = SharedFns.FmtTime(Lcl_Vst.Time_In)
            Lcl_Str = Replace(Lcl_Str, "A", "")
            Lcl_Str = Replace(Lcl_Str, "P", "")
            Lcl_Str = Replace(Lcl_Str, "M", "")
            Lcl_Str = Replace(Lcl_Str, " ", "")
            lbl_TimeIn.Text = Lcl_Str

            Lcl_Str = SharedFns.FmtTime(Lcl_Vst.Time_Out)
            Lcl_Str = Replace(Lcl_Str, "A", "")
            Lcl_Str = Replace(Lcl_Str, "P", "")
            Lcl_Str = Replace(Lcl_Str, "M", "")
            Lcl_Str = Replace(Lcl_Str, " ", "")
            lbl_TimeOut.Text = Lcl_Str

            txt_ReleasedTo.Text = Lcl_Vst.ReleaseTo

            lbl_NurseInits.Text = Lcl_Vst.Admitted_By

            '   For now just get first med
            If Rpt_Type = 2 Then                                    'Meds Given report
                Lcl_Str = ""
                Do_Events()
                ' Only the first medication found for the visit is shown, as its code followed by
                ' the description from Get_MedText.
                Lcl_Cnt = vst_meds.Get_Meds(Lcl_Vst.Student_Key, Lcl_Vst.Visit_No)
                If Lcl_Cnt > 0 Then
                    Lcl_Str = vst_meds(0).Spec_Code.Trim
                    If Lcl_Str.Length > 0 Then
                        Lcl_Str = Lcl_Str & " - " & Get_MedText(Lcl_Str)
                    End If
                End If
                If Lcl_Str.Length > 0 Then
                    Me.txt_Notes.Text = Lcl_Str
                    ' Only rows with a medication advance the layout and print and bump the
                    ' parent's counter; rows without one move to the next record without printing.
                    Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                    With CType(Me.ParentReport, NABaseRpt)
                        If .ShowRecordCount Then .CurrentRecord += 1
                    End With
                Else
                    Me.txt_Notes.Text = ""
                    ' NextRecord alone moves on without printing, so a visit with no medication
                    ' leaves no row and no count.
                    Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                End If

            ElseIf Rpt_Type = 3 Then                                'Health Room visit report  - Extreme caution here

                ' The type 3 path sets no notes and only advances the parent's visible row count.
                With CType(Me.ParentReport, NABaseRpt)
                    If .ShowRecordCount Then .CurrentRecord += 1
                End With

            Else                                                    'Other reports
                'Default to use short description, NOT actual notes
                Lcl_Str = Lcl_Vst.ShortDescrip.Trim
                ' Text falls back from short description to student explanation to the full notes,
                ' taking the first that is not blank after trimming.
                If Lcl_Str.Length = 0 Then
                    Lcl_Str = Lcl_Vst.Student_Explanation.Trim
                    If Lcl_Str.Length = 0 Then
                        Lcl_Str = Lcl_Vst.Notes.Trim
                    End If
                End If

                ' Type 10 appends vital signs and diabetes readings to the description.
                If Rpt_Type = 10 Then
                    Dim vsps As New Visit_Spcls
                    Dim Tmp_Str As String
                    Dim Tmp_Dbl As Double
                    Dim Tmp_Int As Integer
                    Dim Msr_Str As String
                    Dim Lcl_Spcl As Visit_Spcl
                    Dim Tmp_Arr() As String

                    '-------------------------------------------------------------------------------------------------
                    If Lcl_Vst.Temperature > 80.0 AndAlso
                        Lcl_Vst.Temperature < 110 Then
                        Tmp_Dbl = Lcl_Vst.Temperature
                        Tmp_Str = "Temp: " & Tmp_Dbl.ToString("###.0")
                    Else
                        Tmp_Str = ""
                    End If

                    '-------------------------------------------------------------------------------------------------
                    If vsps.Get_Spcls(Lcl_Vst.Student_Key, Lcl_Vst.Visit_No, Lcl_Vst.Revision_No, "Blood Pressure") > 0 Then
                        Lcl_Spcl = vsps(0)

                        ' A zero or negative measure is left out, so 120 and 0 give "120/", and
                        ' when both are missing the bare "/" is not printed.
                        Tmp_Int = Lcl_Spcl.Measure_1
                        If Tmp_Int > 0 Then
                            Msr_Str = Tmp_Int.ToString & "/"
                        Else
                            Msr_Str = "/"
                        End If
                        Tmp_Int = Lcl_Spcl.Measure_2
                        If Tmp_Int > 0 Then
                            Msr_Str = Msr_Str & Tmp_Int.ToString
                        End If
                        If Msr_Str <> "/" Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & "; "
                            End If
                            Tmp_Str = Tmp_Str & "BP: " & Msr_Str
                        End If

                        '   Extra info:  Pulse:Weight:Respiration
                        Msr_Str = Lcl_Spcl.ExtraInfo.Trim
                        ' Appending "::" guarantees at least three fields even for an empty
                        ' string; "72::18" becomes "72", "", "18", so pulse and respiration print
                        ' and weight is skipped.
                        Tmp_Arr = (Msr_Str & "::").Split(":"c)
                        If Tmp_Arr(0).Length > 0 Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & "; "
                            End If
                            Tmp_Str = Tmp_Str & "Pulse: " & Tmp_Arr(0)
                        End If
                        If Tmp_Arr(1).Length > 0 Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & "; "
                            End If
                            Tmp_Str = Tmp_Str & "Weight: " & Tmp_Arr(1)
                        End If
                        If Tmp_Arr(2).Length > 0 Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & "; "
                            End If
                            Tmp_Str = Tmp_Str & "Respiration: " & Tmp_Arr(2)
                        End If

                        If Lcl_Spcl.Notes.Trim.Length > 0 Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & CRLF
                            End If
                            Tmp_Str = Tmp_Str & Lcl_Spcl.Notes
                        End If

                        ' The vitals line joins the description on a new line, or stands alone
                        ' when the description is blank.
                        If Lcl_Str.Length > 0 Then
                            Lcl_Str = Lcl_Str & CRLF & Tmp_Str
                        Else
                            Lcl_Str = Tmp_Str
                        End If

                    ElseIf Tmp_Str.Length > 0 Then
                        If Lcl_Str.Length > 0 Then
                            Lcl_Str = Lcl_Str & CRLF & Tmp_Str
                        Else
                            Lcl_Str = Tmp_Str
                        End If
                    End If

                    '-------------------------------------------------------------------------------------------------
                    If vsps.Get_Spcls(Lcl_Vst.Student_Key, Lcl_Vst.Visit_No, Lcl_Vst.Revision_No, "Diabetes") > 0 Then
                        Lcl_Spcl = vsps(0)

                        Tmp_Int = Lcl_Spcl.Measure_1
                        If Tmp_Int > 0 Then
                            Tmp_Str = "Blood glucose, initial: " & Tmp_Int.ToString
                        Else
                            Tmp_Str = ""
                        End If
                        Tmp_Int = Lcl_Spcl.Measure_2
                        If Tmp_Int > 0 Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & "; "
                            End If
                            Tmp_Str = Tmp_Str & "Blood glucose, repeat: " & Tmp_Int.ToString
                        End If

                        Msr_Str = Lcl_Spcl.ExtraInfo.Trim
                        If Msr_Str.Length > 0 Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & "; "
                            End If
                            Tmp_Str = Tmp_Str & "Ketones: " & Msr_Str
                        End If

                        Msr_Str = Lcl_Spcl.MoreData.Trim
                        If Msr_Str.Length > 0 Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & "; "
                            End If
                            Tmp_Str = Tmp_Str & "Carb count: " & Msr_Str
                        End If

                        If Lcl_Spcl.Notes.Trim.Length > 0 Then
                            If Tmp_Str.Length > 0 Then
                                Tmp_Str = Tmp_Str & CRLF
                            End If
                            Tmp_Str = Tmp_Str & Lcl_Spcl.Notes
                        End If

                        If Lcl_Str.Length > 0 Then
                            Lcl_Str = Lcl_Str & CRLF & Tmp_Str
                        Else
                            Lcl_Str = Tmp_Str
                        End If
                    End If

                End If          'BP & Diabetes

                ' "Template: " is removed before "Template:" so the trailing space goes with the
                ' first form; the result then passes through StrDeb.
                Lcl_Str = StrDeb(Lcl_Str.Replace("Template: ", "").Replace("Template:", ""))
                Me.txt_Notes.Text = Lcl_Str

                ' The parent's row count is advanced for each row on this path, even when the
                ' notes are empty.
                With CType(Me.ParentReport, NABaseRpt)
                    If .ShowRecordCount Then .CurrentRecord += 1
                End With

            End If          'Meds Given, etc.

        Catch ex As Exception
            ' Any failure while filling the row goes to Err_Hndler with the user-cancel flag from
            ' ReportData.
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubVisitSumry:Detail")

        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------
    '   Procedure....: Get_MedText
    '-----------------------------------------------------------------------------------------------
    Private Function Get_MedText(ByVal cod As String) As String
        Dim SQL As String
        Dim drMed As SqlClient.SqlDataReader = Nothing

        Get_MedText = ""

        Try
            SQL = "SELECT Description FROM Med_Codes (Nolock) WHERE Med_Code = " & GenDB.Prep_Fld(cod)
            drMed = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQL)

            ' Only the first matching row is read, and its description is trimmed.
            If drMed.HasRows Then
                If drMed.Read Then
                    Get_MedText = GenDB.drStr(drMed, "Description").Trim
                End If
            End If

        Catch ex As Exception
            Get_MedText = ""

        Finally
            ' The reader is closed in Finally whether the query succeeds or throws, and Do_Events
            ' runs after each lookup.
            DB_Access.CloseDataReader(drMed)
            Do_Events()

        End Try
    End Function

End Class
