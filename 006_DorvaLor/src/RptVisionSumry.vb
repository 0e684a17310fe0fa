' Tallies vision-screening records into far, near and combined ("both") tables of counts per grade
' row, then prints those tables one row per detail event. DataInitialize reads the data reader
' once and fills the shared flat array data_vec. It holds three 306-slot blocks (far at 0, near at
' 306, both at 612), each 18 rows of 17 columns: column 0 is the grade code and columns 1–16 are
' counts, with row 17 reserved for totals. Detail_Format then prints far, near and both in that
' order, each with a heading, the grade rows and a total row, so it relies on DataInitialize
' having finished first. Option Compare Text makes the plain = string tests in this file
' case-insensitive.
Option Compare Text

Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns

Partial Public Class RptVisionSumry : Inherits NABaseRpt

  Public Sub New()
    Me.InitializeComponent()
  End Sub

  Private Sub RptVisionSumry_ReportStart(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles Me.ReportStart
    Me.ShowRecordCount = False
  End Sub
  ''' <summary>
  ''' Counts of far (index 0) and near (index 1) rows that were tallied. Detail_Format uses a zero
  ''' entry to skip that block, and needs both to be nonzero before it prints the combined block.
  ''' </summary>
  Private num_grades() As Int32
  ''' <summary>
  ''' Flat count table of 918 slots laid out as described above; filled by DataInitialize, then read
  ''' and totalled in place by Detail_Format.
  ''' </summary>
  Private data_vec() As Int32

  Private Sub RptVisionSumry_DataInitialize(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles Me.DataInitialize
    Dim sqlSelect As String
    Dim the_year As Int32
    Dim last_screen As String
    Dim curr_screen As String
    Dim last_personnel_key, curr_personnel_key As Int32
    Dim new_student As Boolean
    Dim strDevice As String
    Dim vision_offset As Int32
    Dim cur_age As Int32
    Dim begb4_Yr_Started_K As Int32
    Dim cur_pos, grade_subscript As Int32
    Dim is_texas As Boolean
    Dim record_count As Int32
    Dim step_cnt As Int32
    Dim have_apparatus As Boolean
    Dim exam_far, is_Failure As Boolean
    Dim res_near As Boolean
    Dim rec_far, rec_near As Boolean
    Dim rec_none, is_tx_uc_blank As Boolean
    Dim cur_result, cur_condition, cur_screen_name As String


    ' Texas schools get extra failure rules below, based on Screening_Value, Referred and the
    ' birth date.
    is_texas = (Lcl_School.State.ToUpper = "TX")

    Try
      Dim l_idx As Int32

      ' Sized 0..917, so each 306-slot block is 18 rows × 17 columns; row 17 of each block (slots
      ' 289, 595 and 901) holds the totals.
      data_vec = New Int32(917) {}
      num_grades = New Int32(1) {}
      ' Stores grade codes -3..13 in column 0 of rows 0..16 in all three blocks; for example row 5
      ' gets 2. The totals row's column 0 stays 0.
      For l_idx = 0 To 16
        data_vec(l_idx * 17) = (l_idx - 3)
        data_vec(306 + l_idx * 17) = (l_idx - 3)
        data_vec(612 + l_idx * 17) = (l_idx - 3)
      Next
      ' A sentinel that no measure name matches, together with last_personnel_key = 0, makes the
      ' first record count as a new student and a new measure.
      last_screen = "XXX"

      the_year = Get_Yr_Started_K(-3)

      record_count = 0
      last_personnel_key = 0
      step_cnt = 0

      Do While dr.Read
        record_count = record_count + 1
        ReportData.callingForm.Progress = record_count
        curr_screen = drStr(dr, "Screening_Measure").Replace("+", "")
        curr_personnel_key = drInt(dr, "Student_Key")
        ' Only the first row of each run with the same student and the same measure is tallied;
        ' later rows in the run are skipped, so the reader's ordering decides which row counts.
        If Not last_screen = curr_screen OrElse curr_personnel_key <> last_personnel_key Then
          If curr_personnel_key = last_personnel_key Then
            last_screen = curr_screen
            ' For a second measure of the same student, the student counts as new only if the
            ' previous tallied row had no device.
            new_student = (step_cnt = 0)

          Else
            ' A new student clears every per-student flag; these flags stop a student being
            ' counted twice in the combined block.
            last_screen = curr_screen
            last_personnel_key = curr_personnel_key
            exam_far = False
            rec_far = False
            have_apparatus = False
            is_Failure = False
            res_near = False
            rec_none = False
            rec_near = False
            is_tx_uc_blank = False
            new_student = True

          End If

          If last_screen.ToUpper = "FAR" Then
            vision_offset = 0
          ElseIf last_screen.ToUpper = "NEAR" Then
            vision_offset = 1
          Else
            ' Measures other than FAR or NEAR are not tallied. last_screen has already been
            ' updated, so the rest of that run is skipped as well.
            Continue Do
          End If

          begb4_Yr_Started_K = drShrt(dr, "Yr_Started_K")
          If begb4_Yr_Started_K < 0 Then begb4_Yr_Started_K = 0
          ' The row index is the_year minus Yr_Started_K, clamped to rows 0..16; a missing or
          ' negative start year counts as 0.
          cur_age = the_year - begb4_Yr_Started_K
          If cur_age < 0 Then cur_age = 0
          If cur_age > 15 Then cur_age = 16

          ' Slot of column 0 for this row, e.g. near with cur_age 5 gives 306 + 85 = 391; a
          ' device-screened failure then adds to 391 + 4 + 1.
          cur_pos = (vision_offset * 306) + (cur_age * 17)
          num_grades(vision_offset) += 1

          strDevice = drStr(dr, "Device", "")
          ' step_cnt picks the column in each pair: 0 for the even column with no device, 1 for
          ' the odd device column.
          If strDevice.Trim.Length > 0 Then
            step_cnt = 1
          Else
            step_cnt = 0
          End If

          cur_screen_name = drStr(dr, "Screening_Type", "~")
          String.Compare("N/A", drStr(dr, "Result").Trim, True)
          ' A missing Screening_Type reads as "~" and counts the row in column 16 (not screened).
          If "~" = cur_screen_name Then
            grade_subscript = 16

            data_vec(cur_pos + grade_subscript) += 1
            ' In the combined block a far row is counted unless a screened row already set
            ' rec_far. A near row is counted only if no far not-screened row came first.
            If Not rec_far Then
              If vision_offset = 0 Then
                data_vec(cur_pos + 612 + grade_subscript) += 1
                exam_far = True
              Else
                If Not exam_far Then
                  data_vec(cur_pos + 306 + grade_subscript) += 1
                End If
              End If
            End If

          Else

            ' Column 1 counts screened rows. In the combined block a far row always adds and sets
            ' rec_far, while a near row adds only if nothing set rec_far before.
            data_vec(cur_pos + 1) += 1

            If vision_offset = 0 Then
              data_vec(cur_pos + 612 + 1) += 1
              rec_far = True
            Else
              If Not rec_far Then
                data_vec(cur_pos + 306 + 1) += 1
                rec_far = True
              End If
            End If

            cur_condition = drStr(dr, "Condition").Trim
            If String.Compare(cur_condition, "Glasses", True) = 0 OrElse String.Compare(cur_condition, "Contacts", True) = 0 Then
              ' Glasses or contacts count in columns 2/3. In the combined block a near row adds
              ' only if no far row for this student recorded an apparatus.
              data_vec(cur_pos + 2 + step_cnt) += 1

              new_student = False
              If vision_offset = 0 Then
                data_vec(cur_pos + 612 + 2 + step_cnt) += 1
                have_apparatus = True
              Else
                If Not have_apparatus Then
                  data_vec(cur_pos + 306 + 2 + step_cnt) += 1
                End If
              End If
            End If
            cur_result = drStr(dr, "Result").Trim

            If String.Compare("Fail", cur_result, True) = 0 Then

              ' An explicit "Fail" result counts in columns 4/5; the combined block uses
              ' is_Failure in the same far-then-near way.
              data_vec(cur_pos + 4 + step_cnt) += 1

              new_student = False

              If vision_offset = 0 Then
                data_vec(cur_pos + 612 + 4 + step_cnt) += 1
                is_Failure = True
              Else
                If Not is_Failure Then
                  data_vec(cur_pos + 306 + 4 + step_cnt) += 1
                End If
              End If

            Else

              If is_texas Then

                ' For Texas the value to judge comes from Screening_Value, and a Referred flag
                ' alone counts as a failure.
                cur_result = drStr(dr, "Screening_Value").Trim

                If drBool(dr, "Referred") Then


                  data_vec(cur_pos + 4 + step_cnt) += 1

                  new_student = False

                  If vision_offset = 0 Then
                    data_vec(cur_pos + 612 + 4 + step_cnt) += 1
                    is_Failure = True
                  Else
                    If Not is_Failure Then
                      data_vec(cur_pos + 306 + 4 + step_cnt) += 1
                    End If
                  End If

                ElseIf drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                  If Is_Abnormal_Screening("Vision", cur_result) > 0 Then

                    data_vec(cur_pos + 4 + step_cnt) += 1

                    new_student = False

                    If vision_offset = 0 Then
                      data_vec(cur_pos + 612 + 4 + step_cnt) += 1
                      is_Failure = True
                    Else
                      If Not is_Failure Then
                        data_vec(cur_pos + 306 + 4 + step_cnt) += 1
                      End If
                    End If
                  End If

                Else
                  ' The Calc_Age result is integer-divided by 12 to give whole years for the
                  ' abnormal check.
                  cur_age = Calc_Age(drDat(dr, "Date_of_Birth"), drDat(dr, "Screening_Date")) \ 12 ' years
                  If Is_Abnormal_Screening("Vision", cur_result, "", cur_age) > 0 Then

                    data_vec(cur_pos + 4 + step_cnt) += 1

                    new_student = False

                    If vision_offset = 0 Then
                      data_vec(cur_pos + 612 + 4 + step_cnt) += 1
                      is_Failure = True
                    Else
                      If Not is_Failure Then
                        data_vec(cur_pos + 306 + 4 + step_cnt) += 1
                      End If
                    End If
                  End If

                End If

              End If
            End If

            If drBool(dr, "Referred") Then


              ' Referred rows count in columns 6/7, with res_near guarding the combined block. The
              ' under-care status below is classified only for referred rows.
              data_vec(cur_pos + 6 + step_cnt) += 1
              new_student = False

              If vision_offset = 0 Then
                data_vec(cur_pos + 612 + 6 + step_cnt) += 1
                res_near = True
              Else
                If Not res_near Then
                  data_vec(cur_pos + 306 + 6 + step_cnt) += 1
                End If
              End If

              ' Far rows set these flags. Once the far row records an under-care class, the near
              ' row records none in the both table.
              If vision_offset = 1 OrElse (Not rec_none AndAlso Not rec_near AndAlso Not is_tx_uc_blank) Then

                cur_condition = drStr(dr, "Under_Care").Trim.ToLower

                ' Under_Care is lower-cased and trimmed: "no problem" counts in columns 10/11,
                ' "treatment" in 12/13, and anything else, including blank, in 14/15.
                If cur_condition = "no problem" Then

                  data_vec(cur_pos + 10 + step_cnt) += 1

                  If vision_offset = 0 Then
                    data_vec(cur_pos + 612 + 10 + step_cnt) += 1
                    rec_none = True
                  Else
                    If Not (rec_none OrElse rec_near OrElse is_tx_uc_blank) Then
                      data_vec(cur_pos + 306 + 10 + step_cnt) += 1
                    End If
                  End If
                ElseIf cur_condition = "treatment" Then
                  data_vec(cur_pos + 12 + step_cnt) += 1

                  If vision_offset = 0 Then
                    data_vec(cur_pos + 612 + 12 + step_cnt) += 1
                    rec_near = True
                  Else
                    If Not (rec_none OrElse rec_near OrElse is_tx_uc_blank) Then
                      data_vec(cur_pos + 306 + 12 + step_cnt) += 1
                    End If
                  End If
                Else
                  data_vec(cur_pos + 14 + step_cnt) += 1

                  If vision_offset = 0 Then
                    data_vec(cur_pos + 612 + 14 + step_cnt) += 1
                    is_tx_uc_blank = True
                  Else
                    If Not (rec_none OrElse rec_near OrElse is_tx_uc_blank) Then
                      data_vec(cur_pos + 306 + 14 + step_cnt) += 1
                    End If
                  End If
                End If
              End If

            End If

            ' A student still marked new after a device row, meaning no glasses, failure or
            ' referral was recorded, adds to column 3. In this case the combined block is added to
            ' without any flag check.
            If new_student AndAlso step_cnt = 1 Then


              data_vec(cur_pos + 2 + step_cnt) += 1

              If vision_offset = 0 Then
                data_vec(cur_pos + 612 + 2 + step_cnt) += 1
              Else
                data_vec(cur_pos + 306 + 2 + step_cnt) += 1
              End If

            End If
          End If

          Do_Events()

        End If

      Loop

      ' The tallying reader is closed and replaced by a plain key query, whose rows only drive
      ' Detail_Format events; the student keys are never read.
      RptStuf.DB_Access.CloseDataReader(dr)


      sqlSelect = "Select Top 60 Student_Key"
      sqlSelect &= " From Students (Nolock)"
      ReportData.RetrieveData(1, sqlSelect)
      dr = ReportData.Recordset

    Catch ex As Exception
      Err_Hndler(ex, ReportData.UserCancelled, "RptVisionSumry:DataInitialize")
    End Try

  End Sub
  ''' <summary>
  ''' Print-state fields: row_number is the row within the current block, row_index is that block's
  ''' totals slot, and grade_subscript is the block being printed (0 far, 1 near, 2 both).
  ''' </summary>
  Private curRec As Int32 = -1
  Private row_number, row_index, report_year, grade_subscript As Int32
  Private full_print, first_time As Boolean

  Private Sub Detail_Format(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles Detail.Format

    Dim strGrade As String
    Dim first_result As Int32
    Dim fontPrint As GrapeCity.ActiveReports.Document.Drawing.Font

    Try

      ' report_year = 0 marks the first Format call, which starts at the far block with its totals
      ' row at 289.
      If report_year = 0 Then
        row_index = 289
        If row_index < 0 Then
          Exit Sub
        End If
        report_year = Date.Today.Year
        If Date.Today.Month < NA_Globals.StartDate.Month Then
          report_year = report_year - 1
        End If
        grade_subscript = 0
        ' The combined block prints only when both far and near rows were tallied.
        full_print = ((num_grades(0) > 0) AndAlso (num_grades(1) > 0))
        first_time = True
      End If

      row_number = row_number + 1

      ' With no far data the first call switches straight to the near block. It blanks every field
      ' so this event shows an empty row.
      If grade_subscript = 0 AndAlso num_grades(0) = 0 Then
        grade_subscript = 1 ' go to near
        row_index = 595
        data_vec(row_index + 16) = 0
        row_number = 0
        first_time = True

        txt_Grade.Text = ""
        txt_NumScreened.Text = ""
        txt_Glasses.Text = ""
        Glasses_dev.Text = ""
        txt_Failed.Text = ""
        Failed_dev.Text = ""
        txt_Referred.Text = ""
        Referred_dev.Text = ""
        txt_Transferred.Text = ""
        Transferred_dev.Text = ""
        txt_NoProblem.Text = ""
        NoProblem_dev.Text = ""
        txt_Treatment.Text = ""
        Treatment_dev.Text = ""
        txt_NotExamined.Text = ""
        NotExamined_dev.Text = ""
        txt_NotScreened.Text = ""

        Exit Sub
      End If

      If grade_subscript = 1 AndAlso num_grades(1) = 0 Then
        Me.StopReading = True
        Exit Sub
      End If

      ' After row 18 (the total) of a block, the next call moves to the next block and prints
      ' blank. It stops instead when there is no near data, or when only one measure was present.
      If row_number > 18 AndAlso grade_subscript = 0 Then
        If num_grades(1) = 0 Then
          Me.StopReading = True
          Exit Sub
        End If
        grade_subscript = 1
        row_index = 595
        data_vec(row_index + 16) = 0
        row_number = 0
        first_time = True

        txt_Grade.Text = ""
        txt_NumScreened.Text = ""
        txt_Glasses.Text = ""
        Glasses_dev.Text = ""
        txt_Failed.Text = ""
        Failed_dev.Text = ""
        txt_Referred.Text = ""
        Referred_dev.Text = ""
        txt_Transferred.Text = ""
        Transferred_dev.Text = ""
        txt_NoProblem.Text = ""
        NoProblem_dev.Text = ""
        txt_Treatment.Text = ""
        Treatment_dev.Text = ""
        txt_NotExamined.Text = ""
        NotExamined_dev.Text = ""
        txt_NotScreened.Text = ""

        Exit Sub
      End If

      If row_number > 18 AndAlso grade_subscript = 1 Then
        If Not full_print Then
          Me.StopReading = True
          Exit Sub
        End If

        grade_subscript = 2
        row_index = 901
        data_vec(row_index + 16) = 0
        row_number = 0
        first_time = True

        txt_Grade.Text = ""
        txt_NumScreened.Text = ""
        txt_Glasses.Text = ""
        Glasses_dev.Text = ""
        txt_Failed.Text = ""
        Failed_dev.Text = ""
        txt_Referred.Text = ""
        Referred_dev.Text = ""
        txt_Transferred.Text = ""
        Transferred_dev.Text = ""
        txt_NoProblem.Text = ""
        NoProblem_dev.Text = ""
        txt_Treatment.Text = ""
        Treatment_dev.Text = ""
        txt_NotExamined.Text = ""
        NotExamined_dev.Text = ""
        txt_NotScreened.Text = ""


        Exit Sub
      End If

      ' After the combined total row the report stops reading.
      If row_number > 18 AndAlso grade_subscript = 2 Then
        Me.StopReading = True
        Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
        Exit Sub
      End If

      ' Each block begins with a heading row. Undoing the row_number increment means the following
      ' call shows data row 0.
      If first_time Then
        first_time = False

        row_number = row_number - 1

        txt_NumScreened.Text = ""
        txt_Glasses.Text = ""
        Glasses_dev.Text = ""
        txt_Failed.Text = ""
        Failed_dev.Text = ""
        txt_Referred.Text = ""
        Referred_dev.Text = ""
        txt_Transferred.Text = ""
        Transferred_dev.Text = ""
        txt_NoProblem.Text = ""
        NoProblem_dev.Text = ""
        txt_Treatment.Text = ""
        Treatment_dev.Text = ""
        txt_NotExamined.Text = ""
        NotExamined_dev.Text = ""
        txt_NotScreened.Text = ""

        If grade_subscript = 0 Then
          txt_Grade.Text = "Vision (Far)"
        ElseIf grade_subscript = 1 Then
          txt_Grade.Text = "Vision (Near)"
        Else
          txt_Grade.Text = "Vision (Both)"
        End If
        fontPrint = New GrapeCity.ActiveReports.Document.Drawing.Font(txt_Grade.Font.Name, 12, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
        txt_Grade.Font = fontPrint
        txt_Grade.Width = 1.39
        txt_Grade.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Left
        txt_NumScreened.Visible = False

      Else
        fontPrint = New GrapeCity.ActiveReports.Document.Drawing.Font(txt_Grade.Font.Name, 10, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular)
        txt_Grade.Font = fontPrint
        txt_Grade.Width = 0.375
        txt_Grade.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Center
        txt_NumScreened.Visible = True

        ' Maps row_number 1..18 to rows 0..17 of the current block, e.g. near with row_number 3
        ' gives 306 + 51 - 17 = 340.
        first_result = (grade_subscript * 306) + (row_number * 17) - 17

        ' A row with nothing screened and nothing unscreened gets only the PrintSection layout
        ' flag. This also applies to the total row when its block is empty.
        If data_vec(first_result + 1) + data_vec(first_result + 16) = 0 Then
          Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
          Exit Sub
        End If

        ' Row 18 maps to the totals row, which has been summed from rows 0..16 by this point.
        If row_number = 18 Then
          txt_Grade.Text = "Total:"

          fontPrint = New GrapeCity.ActiveReports.Document.Drawing.Font(txt_Grade.Font.Name, 10, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
          txt_Grade.Font = fontPrint
        Else

          fontPrint = New GrapeCity.ActiveReports.Document.Drawing.Font(txt_Grade.Font.Name, 10, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular)
          txt_Grade.Font = fontPrint

          ' Grade codes 13 and above, and codes for which Convert_Grade returns blank, show as
          ' "~Grd".
          If data_vec(first_result) < 13 Then
            strGrade = SharedFns.Convert_Grade(data_vec(first_result)).Trim
            If strGrade.Length = 0 Then strGrade = "~Grd"
          Else
            strGrade = "~Grd"
          End If
          txt_Grade.Text = strGrade
        End If

        txt_NumScreened.Text = data_vec(first_result + 1).ToString("#,###,##0")
        ' Each shown count is also added into the current block's totals row, so the total row
        ' shows the sum of the rows printed above it.
        data_vec(row_index + 1) += data_vec(first_result + 1)

        txt_Glasses.Text = data_vec(first_result + 2).ToString("#,###,##0")
        data_vec(row_index + 2) += data_vec(first_result + 2)

        Glasses_dev.Text = data_vec(first_result + 3).ToString("#,###,##0")
        data_vec(row_index + 3) += data_vec(first_result + 3)

        txt_Failed.Text = data_vec(first_result + 4).ToString("#,###,##0")
        data_vec(row_index + 4) += data_vec(first_result + 4)

        Failed_dev.Text = data_vec(first_result + 5).ToString("#,###,##0")
        data_vec(row_index + 5) += data_vec(first_result + 5)

        txt_Referred.Text = data_vec(first_result + 6).ToString("#,###,##0")
        data_vec(row_index + 6) += data_vec(first_result + 6)

        Referred_dev.Text = data_vec(first_result + 7).ToString("#,###,##0")
        data_vec(row_index + 7) += data_vec(first_result + 7)

        txt_Transferred.Text = data_vec(first_result + 8).ToString("#,###,##0")
        data_vec(row_index + 8) += data_vec(first_result + 8)

        Transferred_dev.Text = data_vec(first_result + 9).ToString("#,###,##0")
        data_vec(row_index + 9) += data_vec(first_result + 9)

        txt_NoProblem.Text = data_vec(first_result + 10).ToString("#,###,##0")
        data_vec(row_index + 10) += data_vec(first_result + 10)

        NoProblem_dev.Text = data_vec(first_result + 11).ToString("#,###,##0")
        data_vec(row_index + 11) += data_vec(first_result + 11)

        txt_Treatment.Text = data_vec(first_result + 12).ToString("#,###,##0")
        data_vec(row_index + 12) += data_vec(first_result + 12)

        Treatment_dev.Text = data_vec(first_result + 13).ToString("#,###,##0")
        data_vec(row_index + 13) += data_vec(first_result + 13)

        txt_NotExamined.Text = data_vec(first_result + 14).ToString("#,###,##0")
        data_vec(row_index + 14) += data_vec(first_result + 14)

        NotExamined_dev.Text = data_vec(first_result + 15).ToString("#,###,##0")
        data_vec(row_index + 15) += data_vec(first_result + 15)

        txt_NotScreened.Text = data_vec(first_result + 16).ToString("#,###,##0")
        data_vec(row_index + 16) += data_vec(first_result + 16)

      End If

    Catch ex As Exception
      Err_Hndler(ex, ReportData.UserCancelled, "RptVisionSumry:Format")
    End Try

  End Sub

End Class
