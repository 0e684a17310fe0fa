' Prints a per-student screening report in which the detail section shows each student's identity
' fields once and hosts one subreport control per screening kind. ReportStart reads the chosen
' screening from ReportData.BodyText into scrn_type, hides and collapses the controls that are not
' wanted, and lifts the chosen one to VisionDtl's position. Detail_Format then runs for each data
' row, skipping further rows of the same Student_Key. For a new student it fills the labels, asks
' RowsExist about each enabled screening kind, and attaches a fresh subreport only where rows
' exist. scrn_type, lastStudKey and studCnt carry state between these handlers, so ReportStart
' must run before the first Format.
Option Compare Text

Imports GrapeCity.ActiveReports, GrapeCity.ActiveReports.SectionReportModel, NAV4_DBAcc

Public Class RptScreenings : Inherits NABaseRpt

    ''' <summary>
    ''' scrn_type is 0 for every screening kind, or 1 to 9 for one kind; Spinal is 3 and Ht/Wt is 4,
    ''' although ReportStart lists them in the other order.
    ''' </summary>
    Private scrn_type As Integer, No_Items As Long

    Private lclTypes As String
    ''' <summary>
    ''' The setter trims the value, so assigning Nothing throws a NullReferenceException.
    ''' </summary>
    Public Property Types() As String
        Get
            Return lclTypes
        End Get
        Set(ByVal Value As String)
            lclTypes = Value.Trim
        End Set
    End Property


    Private Sub RptScreenings_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Me.ShowRecordCount = False
        ' Under Option Compare Text these string cases match without regard to case. Text matching
        ' no case leaves scrn_type at its current value, which is 0 on a new instance, so every
        ' screening is shown.
        Select Case Me.ReportData.BodyText
            Case "(All)"
                scrn_type = 0
            Case "Vision"
                scrn_type = 1
                ' VisionDtl is already the top control, so no Top change is needed here. Hiding a
                ' control and setting its height to 0 keeps it from leaving a blank gap in the
                ' detail section.
                HearingDtl.Visible = False : HearingDtl.Height = 0
                SpinalDtl.Visible = False : SpinalDtl.Height = 0
                HtWtDtl.Visible = False : HtWtDtl.Height = 0
                AcanthosisDtl.Visible = False : AcanthosisDtl.Height = 0
                DentalDtl.Visible = False : DentalDtl.Height = 0
                HeadLiceDtl.Visible = False : HeadLiceDtl.Height = 0
                BloodPressDtl.Visible = False : BloodPressDtl.Height = 0
                DrugDtl.Visible = False : DrugDtl.Height = 0
            Case "Hearing"
                scrn_type = 2
                ' The selected control takes VisionDtl's Top so it prints at the top of the
                ' section rather than below the collapsed controls.
                HearingDtl.Top = VisionDtl.Top
                VisionDtl.Visible = False : VisionDtl.Height = 0
                SpinalDtl.Visible = False : SpinalDtl.Height = 0
                HtWtDtl.Visible = False : HtWtDtl.Height = 0
                AcanthosisDtl.Visible = False : AcanthosisDtl.Height = 0
                DentalDtl.Visible = False : DentalDtl.Height = 0
                HeadLiceDtl.Visible = False : HeadLiceDtl.Height = 0
                BloodPressDtl.Visible = False : BloodPressDtl.Height = 0
                DrugDtl.Visible = False : DrugDtl.Height = 0
            Case "Ht/Wt"
                scrn_type = 4
                HtWtDtl.Top = VisionDtl.Top
                VisionDtl.Visible = False : VisionDtl.Height = 0
                HearingDtl.Visible = False : HearingDtl.Height = 0
                SpinalDtl.Visible = False : SpinalDtl.Height = 0
                AcanthosisDtl.Visible = False : AcanthosisDtl.Height = 0
                DentalDtl.Visible = False : DentalDtl.Height = 0
                HeadLiceDtl.Visible = False : HeadLiceDtl.Height = 0
                BloodPressDtl.Visible = False : BloodPressDtl.Height = 0
                DrugDtl.Visible = False : DrugDtl.Height = 0
            Case "Spinal"
                scrn_type = 3
                SpinalDtl.Top = VisionDtl.Top
                VisionDtl.Visible = False : VisionDtl.Height = 0
                HearingDtl.Visible = False : HearingDtl.Height = 0
                HtWtDtl.Visible = False : HtWtDtl.Height = 0
                AcanthosisDtl.Visible = False : AcanthosisDtl.Height = 0
                DentalDtl.Visible = False : DentalDtl.Height = 0
                HeadLiceDtl.Visible = False : HeadLiceDtl.Height = 0
                BloodPressDtl.Visible = False : BloodPressDtl.Height = 0
                DrugDtl.Visible = False : DrugDtl.Height = 0
            Case "Acanthosis"
                scrn_type = 5
                AcanthosisDtl.Top = VisionDtl.Top
                VisionDtl.Visible = False : VisionDtl.Height = 0
                HearingDtl.Visible = False : HearingDtl.Height = 0
                SpinalDtl.Visible = False : SpinalDtl.Height = 0
                HtWtDtl.Visible = False : HtWtDtl.Height = 0
                DentalDtl.Visible = False : DentalDtl.Height = 0
                HeadLiceDtl.Visible = False : HeadLiceDtl.Height = 0
                BloodPressDtl.Visible = False : BloodPressDtl.Height = 0
                DrugDtl.Visible = False : DrugDtl.Height = 0
            Case "Dental"
                scrn_type = 6
                DentalDtl.Top = VisionDtl.Top
                VisionDtl.Visible = False : VisionDtl.Height = 0
                HearingDtl.Visible = False : HearingDtl.Height = 0
                HtWtDtl.Visible = False : HtWtDtl.Height = 0
                SpinalDtl.Visible = False : SpinalDtl.Height = 0
                AcanthosisDtl.Visible = False : AcanthosisDtl.Height = 0
                HeadLiceDtl.Visible = False : HeadLiceDtl.Height = 0
                BloodPressDtl.Visible = False : BloodPressDtl.Height = 0
                DrugDtl.Visible = False : DrugDtl.Height = 0
            Case "Head Lice"
                scrn_type = 7
                HeadLiceDtl.Top = VisionDtl.Top
                VisionDtl.Visible = False : VisionDtl.Height = 0
                HearingDtl.Visible = False : HearingDtl.Height = 0
                HtWtDtl.Visible = False : HtWtDtl.Height = 0
                SpinalDtl.Visible = False : SpinalDtl.Height = 0
                AcanthosisDtl.Visible = False : AcanthosisDtl.Height = 0
                DentalDtl.Visible = False : DentalDtl.Height = 0
                BloodPressDtl.Visible = False : BloodPressDtl.Height = 0
                DrugDtl.Visible = False : DrugDtl.Height = 0
            Case "Blood Press"
                scrn_type = 8
                BloodPressDtl.Top = VisionDtl.Top
                VisionDtl.Visible = False : VisionDtl.Height = 0
                HearingDtl.Visible = False : HearingDtl.Height = 0
                HtWtDtl.Visible = False : HtWtDtl.Height = 0
                SpinalDtl.Visible = False : SpinalDtl.Height = 0
                AcanthosisDtl.Visible = False : AcanthosisDtl.Height = 0
                DentalDtl.Visible = False : DentalDtl.Height = 0
                HeadLiceDtl.Visible = False : HeadLiceDtl.Height = 0
                DrugDtl.Visible = False : DrugDtl.Height = 0
            Case "Drug"
                scrn_type = 9
                DrugDtl.Top = VisionDtl.Top
                VisionDtl.Visible = False : VisionDtl.Height = 0
                HearingDtl.Visible = False : HearingDtl.Height = 0
                HtWtDtl.Visible = False : HtWtDtl.Height = 0
                SpinalDtl.Visible = False : SpinalDtl.Height = 0
                AcanthosisDtl.Visible = False : AcanthosisDtl.Height = 0
                DentalDtl.Visible = False : DentalDtl.Height = 0
                HeadLiceDtl.Visible = False : HeadLiceDtl.Height = 0
                BloodPressDtl.Visible = False : BloodPressDtl.Height = 0
        End Select
        ' Each control gets a subreport only when its kind is selected; the others get Nothing so
        ' they print nothing. Detail_Format replaces these assignments for each student.
        If scrn_type = 0 OrElse scrn_type = 1 Then
            VisionDtl.Report = New RptVisionDtl
        Else
            VisionDtl.Report = Nothing
        End If

        If scrn_type = 0 OrElse scrn_type = 2 Then
            Dim rpt1 As New RptHearingDtl
            HearingDtl.Report = rpt1
        Else
            HearingDtl.Report = Nothing
        End If

        If scrn_type = 0 OrElse scrn_type = 3 Then
            ' RptScrnListTypeDtl serves Spinal, Dental and Head Lice. ScreeningType picks the kind
            ' and must match the strings that RowsExist queries.
            Dim _rptSpinalDtl As New RptScrnListTypeDtl
            _rptSpinalDtl.ScreeningType = "Spinal"
            SpinalDtl.Report = _rptSpinalDtl
        Else
            SpinalDtl.Report = Nothing
        End If

        If scrn_type = 0 OrElse scrn_type = 4 Then
            Dim rpt11 As New RptHtWtDtl
            HtWtDtl.Report = rpt11
        Else
            HtWtDtl.Report = Nothing
        End If

        If scrn_type = 0 OrElse scrn_type = 5 Then
            Dim rpt12 As New RptAcanthosisDtl
            AcanthosisDtl.Report = rpt12
        Else
            AcanthosisDtl.Report = Nothing
        End If

        If scrn_type = 0 OrElse scrn_type = 6 Then
            Dim _rpt16 As New RptScrnListTypeDtl
            _rpt16.ScreeningType = "Dental"
            DentalDtl.Report = _rpt16
        Else
            DentalDtl.Report = Nothing
        End If

        If scrn_type = 0 OrElse scrn_type = 7 Then
            Dim _rpt13 As New RptScrnListTypeDtl
            _rpt13.ScreeningType = "Head Lice"
            HeadLiceDtl.Report = _rpt13
        Else
            HeadLiceDtl.Report = Nothing
        End If

        If scrn_type = 0 OrElse scrn_type = 8 Then
            Dim rpt14 As New RptBloodPressDtl
            BloodPressDtl.Report = rpt14
        Else
            BloodPressDtl.Report = Nothing
        End If

        If scrn_type = 0 OrElse scrn_type = 9 Then
            Dim rpt15 As New RptDrugDtl
            DrugDtl.Report = rpt15
        Else
            DrugDtl.Report = Nothing
        End If

    End Sub


    ''' <summary>
    ''' lastStudKey holds the Student_Key of the last student formatted. studCnt counts the students formatted so
    ''' far.
    ''' </summary>
    Private lastStudKey, studCnt As Integer
    ''' <summary>
    ''' Handles one data row at a time. Rows for one student are expected to come together, because
    ''' only the previous Student_Key is compared; a student whose rows are split up would be
    ''' printed again.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim OutStr As String = ""
        Dim Wrk_MI As String = ""

        Try
            ' With no current row the handler leaves the layout action unchanged.
            If Me.dr Is Nothing Then Exit Sub

            ' A repeat row of the same student is consumed without output. NextRecord alone
            ' advances the data without moving the layout or printing the section.
            If lastStudKey = GenDB.drInt(dr, "Student_Key") Then
                Me.LayoutAction = LayoutAction.NextRecord
                Detail.NewPage = NewPage.None
            Else
                ' Each student after the first starts on a new page; studCnt is used only for this
                ' test.
                If studCnt > 0 Then Detail.NewPage = NewPage.Before
                studCnt += 1

                If GenDB.drStr(dr, "Student_ID").Trim.Length > 0 Then
                    ' The ID is padded with a space on each side, and a blank ID prints as 20
                    ' spaces instead.
                    OutStr = " " & GenDB.drStr(dr, "Student_ID").Trim & " "
                Else : OutStr = New String(Chr(32), 20)
                End If
                lbl_StudID.Text = OutStr

                Dim Wrk_Last As String = GenDB.drStr(dr, "Last_Name")
                Dim Wrk_First As String = GenDB.drStr(dr, "First_Name")
                Wrk_MI = GenDB.drStr(dr, "Middle_Initial")
                OutStr = SharedFns.Bld_Name(Wrk_Last, Wrk_First, Wrk_MI)
                lbl_StudName.Text = " " & OutStr & " "

                ' A zero Yr_Started_K leaves the grade empty; any other value is passed through
                ' Calc_Grade and then Convert_Grade for display.
                Dim gradeNo As Integer = GenDB.drShrt(dr, "Yr_Started_K")
                If gradeNo = 0 Then
                    OutStr = ""
                Else
                    gradeNo = SharedFns.Calc_Grade(gradeNo)
                    OutStr = " " & SharedFns.Convert_Grade(gradeNo) & " "
                End If
                lbl_Grade.Text = OutStr

                ' Any birth date before January 3, 1900 prints as 12 spaces. A valid date prints
                ' in M/dd/yy form, so March 5, 2010 becomes " 3/05/10".
                If GenDB.drDat(dr, "Date_of_Birth") < #1/3/1900# Then
                    OutStr = New String(Chr(32), 12)
                Else
                    OutStr = " " & GenDB.drDat(dr, "Date_of_Birth").ToString("M/dd/yy")
                End If
                lbl_DOB.Text = OutStr

                ' Option Compare Text already makes "M" match "m"; any value other than M or F
                ' prints 12 spaces.
                Select Case GenDB.drStr(dr, "Gender")
                    Case "M", "m" : OutStr = " Male "
                    Case "F", "f" : OutStr = " Female "
                    Case Else : OutStr = New String(Chr(32), 12)
                End Select
                lbl_Gender.Text = OutStr

                Dim rowExists As Boolean = False
                ' lastStudKey is updated only after the labels are filled, and the next row for
                ' this key takes the skip branch.
                lastStudKey = GenDB.drInt(dr, "Student_Key")
                ' OutStr is reused as the text "Student_Key = n", for example "Student_Key = 42".
                ' Each attached subreport receives it through Tag.
                OutStr = "Student_Key = " & lastStudKey.ToString


                ' Each block follows the same pattern. When the kind is enabled, a student with
                ' rows gets a new subreport whose ReportData merges a new clsIScreenings with this
                ' report's data; otherwise the control is set to Nothing. rowExists records
                ' whether any kind had rows.
                If scrn_type = 0 OrElse scrn_type = 1 Then

                    If RowsExist(lastStudKey, "Vision") Then
                        ' A new instance is made for every student, so each one carries its own
                        ' Tag and merged data.
                        Dim _rpt As New RptVisionDtl
                        _rpt.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        VisionDtl.Report = _rpt
                        _rpt.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Vision data for student " & lastStudKey.ToString)
                    Else
                        VisionDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Vision data for student " & lastStudKey.ToString)
                    End If
                End If

                If scrn_type = 0 OrElse scrn_type = 2 Then

                    If RowsExist(lastStudKey, "Hearing") Then
                        Dim rpt1 As New RptHearingDtl
                        rpt1.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        HearingDtl.Report = rpt1
                        rpt1.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Hearing data for student " & lastStudKey.ToString)
                    Else
                        HearingDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Hearing data for student " & lastStudKey.ToString)
                    End If
                End If

                If scrn_type = 0 OrElse scrn_type = 3 Then

                    If RowsExist(lastStudKey, "Spinal") Then
                        Dim _rpt As New RptScrnListTypeDtl
                        ' ScreeningType is set before ReportData, in the same order as in the
                        ' other shared list-type blocks.
                        _rpt.ScreeningType = "Spinal"
                        _rpt.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        SpinalDtl.Report = _rpt
                        _rpt.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Spinal data for student " & lastStudKey.ToString)
                    Else
                        SpinalDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Spinal data for student " & lastStudKey.ToString)
                    End If
                End If

                If scrn_type = 0 OrElse scrn_type = 4 Then

                    If RowsExist(lastStudKey, "Ht/Wt") Then
                        Dim rpt11 As New RptHtWtDtl
                        rpt11.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        HtWtDtl.Report = rpt11
                        rpt11.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Ht/Wt data for student " & lastStudKey.ToString)
                    Else
                        HtWtDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Ht/Wt data for student " & lastStudKey.ToString)
                    End If
                End If

                If scrn_type = 0 OrElse scrn_type = 5 Then

                    If RowsExist(lastStudKey, "Acanthosis") Then
                        Dim rpt12 As New RptAcanthosisDtl
                        rpt12.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        AcanthosisDtl.Report = rpt12
                        rpt12.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Acanthosis data for student " & lastStudKey.ToString)
                    Else
                        AcanthosisDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Acanthosis data for student " & lastStudKey.ToString)
                    End If
                End If


                If scrn_type = 0 OrElse scrn_type = 6 Then

                    If RowsExist(lastStudKey, "Dental") Then
                        Dim _rpt16 As New RptScrnListTypeDtl
                        _rpt16.ScreeningType = "Dental"
                        _rpt16.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        DentalDtl.Report = _rpt16
                        _rpt16.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Dental data for student " & lastStudKey.ToString)
                    Else
                        DentalDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Dental data for student " & lastStudKey.ToString)
                    End If
                End If


                If scrn_type = 0 OrElse scrn_type = 7 Then

                    If RowsExist(lastStudKey, "Head Lice") Then
                        Dim _rpt13 As New RptScrnListTypeDtl
                        _rpt13.ScreeningType = "Head Lice"
                        _rpt13.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        HeadLiceDtl.Report = _rpt13
                        _rpt13.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Head Lice data for student " & lastStudKey.ToString)
                    Else
                        HeadLiceDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Head Lice data for student " & lastStudKey.ToString)
                    End If
                End If


                If scrn_type = 0 OrElse scrn_type = 8 Then

                    ' The query uses "Blood Press", while the trace text below says "Blood
                    ' Pressure".
                    If RowsExist(lastStudKey, "Blood Press") Then
                        Dim rpt14 As New RptBloodPressDtl
                        rpt14.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        BloodPressDtl.Report = rpt14
                        rpt14.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Blood Pressure data for student " & lastStudKey.ToString)
                    Else
                        BloodPressDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Blood Pressure data for student " & lastStudKey.ToString)
                    End If
                End If


                If scrn_type = 0 OrElse scrn_type = 9 Then
                    If RowsExist(lastStudKey, "Drug") Then
                        Dim rpt15 As New RptDrugDtl
                        rpt15.ReportData = RptStuf.MergeRptData(New clsIScreenings, Me.ReportData)
                        DrugDtl.Report = rpt15
                        rpt15.Tag = OutStr
                        rowExists = True
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: Drug data for student " & lastStudKey.ToString)
                    Else
                        DrugDtl.Report = Nothing
                        If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptScreenings.Format: NO Drug data for student " & lastStudKey.ToString)
                    End If
                End If

                ' This resets the action that the repeat-row branch narrowed to NextRecord only,
                ' so the next row moves the layout and prints the section again.
                Me.LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
                ' A flat file row is written once per student, not once per data row.
                If Me.ReportData.createFlatFile Then Me.WriteFlatFile()
                ' The review table is updated only when at least one screening had rows, using
                ' School_No from the current row.
                If rowExists Then Share_Rpts.Update_RevTbl(lastStudKey, Me.ReportData.ReviewType, GenDB.drShrt(dr, "School_No"), Me.ReportData)
            End If
        Catch ex As Exception
            ' Any exception, including one raised inside RowsExist, is passed to Err_Hndler along
            ' with the UserCancelled flag. The layout action stays as it was at the point of
            ' failure.
            RptStuf.Err_Hndler(ex, Me.ReportData.UserCancelled, "RptScreenings:Detail_Format")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the report's second SQL statement into a count query for one student and one screening
    ''' kind, and returns True when the count text is anything other than "0". For example, with tn
    ''' "S", "Select a From T Where W Order By O" becomes "Select Count(S.Student_Key) From T Where
    ''' W And Screening_Type = 'Dental' And S.Student_Key = 42".
    ''' </summary>
    Private Function RowsExist(ByVal studKy As Integer, ByVal typ As String) As Boolean
        Dim tn As String = Share_Rpts.Table_Abbr("Screenings")
        Dim strOut As String = ""
        Dim sql As String = Me.ReportData.GetSQLStatement(2)
        ' The statement must contain " From "; otherwise idx is -1 and Substring(-1) throws
        ' ArgumentOutOfRangeException.
        Dim idx As Integer = sql.IndexOf(" From ", StringComparison.CurrentCultureIgnoreCase)
        sql = "Select Count(" & tn & ".Student_Key)" & sql.Substring(idx)
        idx = sql.IndexOf(" Order By ", StringComparison.CurrentCultureIgnoreCase)
        ' The Order By clause is dropped, because the conditions must be appended to the Where
        ' clause before it and a count needs no ordering.
        If idx > -1 Then sql = sql.Substring(0, idx)
        ' The statement must already have a Where clause, because the conditions are joined with "
        ' And ". typ is placed inside quotes, and every caller here passes a fixed literal.
        sql &= " And Screening_Type = '" & typ & "' And " & tn & ".Student_Key = " & studKy.ToString
        ' The count comes back as text, so it is compared with the string "0" rather than
        ' converted to a number.
        strOut = RptStuf.DB_Access.ScalarResult(RptStuf.NA_Globals.DBType, sql)
        Return ("0" <> strOut)
    End Function

End Class
