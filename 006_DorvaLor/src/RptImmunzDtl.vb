' Builds one detail line per immunization type for a single student's immunization report. Each
' line lists the dose dates in numbered columns and marks the doses still owed. ReportStart loads
' the student's records from the selection string in Tag and trims a copy of the series list by
' any vaccine filter placed before the student clause. It also adds placeholder rows for unmatched
' notes and finds the widest dose number, which GroupHdr_Format uses to label the columns.
' Detail_Format then reads every adjacent record sharing one code, advancing CurrentIndex itself,
' and lays up to 18 doses into six columns of three stacked lines.
Option Compare Text
Imports NAV4_DBAcc


Partial Public Class RptImmunzDtl
    Inherits NABaseSubRpt

    ''' <summary>
    ''' Holds the student's records plus the placeholder rows from Fill_NoteRecs. Only adjacent
    ''' records with the same code are merged into one printed line.
    ''' </summary>
    Private Immunz As Immunizations
    ''' <summary>
    ''' Holds the widest dose number found, at least 6. GroupHdr_Format uses it to decide whether
    ''' each column is labelled with one, two or three dose numbers.
    ''' </summary>
    Private no_cols As Integer
    ''' <summary>
    ''' Has one slot per dose number from 1 to 18 and is reset for each line. A slot holds a date
    ''' text, an empty string, or "-" for a dose still due.
    ''' </summary>
    Private immDates As String()
    ''' <summary>
    ''' Working copy of RptStuf.Immunz_All, so the vaccine filter can drop entries without changing
    ''' the shared list. Detail_Format skips any code not found here.
    ''' </summary>
    Private tImmunz_All As St_Immunz

    Private is_Oregon As Boolean
    Private gndr As String
    Private dob As Date
    Private enrld As Date
    Private grd As Integer
    Private age As Integer
    ''' <summary>
    ''' Reference date for grade, age and requirement checks. It is today unless As_of_Date is set
    ''' before the report starts.
    ''' </summary>
    Private asofDate As Date = Date.Today
    Public Property As_of_Date As Date
        Get
            Return asofDate
        End Get
        Set(value As Date)
            asofDate = value
        End Set
    End Property

    Private eDocs As ExtDocuments

    Private Sub RptImmunzDtl_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Dim ix As Integer
        Dim cSel As String
        Dim vacFltr As String
        Dim chk_for_Not As Boolean = False

        Try
            Immunz = New Immunizations
            tImmunz_All = New St_Immunz
            ' Entries are added through Copy(ix), so the filtering below works on this list and
            ' not on RptStuf.Immunz_All.
            For ix = 0 To RptStuf.Immunz_All.Count - 1
                tImmunz_All.Add(RptStuf.Immunz_All.Copy(ix))
            Next ix

            cSel = Tag.ToString
            ' A "(Not " anywhere in the selection turns the vaccine filter into an exclusion list.
            chk_for_Not = cSel.Contains("(Not ")
            Immunz.Load_col(cSel)

            ' Text before "Student_Key =" is the vaccine filter, and the rest is kept for loading
            ' the student. If there is no match, or the clause starts at position 0, there is no
            ' filter and the whole selection is used.
            ix = cSel.IndexOf("Student_Key =")
            If ix > 0 Then
                vacFltr = cSel.Substring(0, ix)
                cSel = cSel.Substring(ix)
            Else
                vacFltr = ""
            End If

            If vacFltr.Length > 0 Then
                ' Putting ", " before and "," after each listed code lets Contains match whole
                ' codes only. For example, a prefix such as "Immuniz_Code In (1001, 1002) And "
                ' becomes "Immuniz_Code In , 1001, 1002, And ". Then ", 1002," matches, but ",
                ' 100," does not.
                vacFltr = vacFltr.Replace("(", ", ").Replace(")", ",")
                ' The list is walked backwards so RemoveAt does not shift entries that are still
                ' to be checked. An entry is removed when its presence in the filter equals
                ' chk_for_Not. Listed codes go for a Not filter, and unlisted codes go otherwise.
                For ix = tImmunz_All.Count - 1 To 0 Step -1
                    If chk_for_Not = vacFltr.Contains(Convert.ToString(Chr(44) & Chr(32) &
                                           tImmunz_All(ix).Immuniz_Code.ToString & Chr(44))) Then
                        tImmunz_All.RemoveAt(ix)
                    End If
                Next ix
            End If
            State_ImmReqs.Fill_Reqs(tImmunz_All, Immunz)

            eDocs = New ExtDocuments
            ' Runs before RecordCount is taken, so the placeholder note rows are counted and
            ' printed.
            Fill_NoteRecs(Immunz)

            RecordCount = Immunz.Count

            If naTrace Then Logit.LogMulti(
                        "RptImmunzDtl:Start - Selection='" & cSel & "'; Count=" & RecordCount.ToString)
            ' Under Option Compare Text, this = test and the other = and <> string tests in the
            ' file ignore case. .NET calls such as Contains and StartsWith are not affected by it.
            is_Oregon = Lcl_School.State = "OR"

            Dim dStud As New Students
            ' cSel now holds only the student clause, and only the first student loaded is used.
            ' If no student loads, the report is cancelled.
            ix = dStud.Load_col(cSel, False)
            If ix = 0 Then
                Cancel()
                Exit Sub
            End If
            With dStud.Item(0)
                gndr = .Gender
                dob = .Date_of_Birth
                enrld = .Enrolled
                grd = SharedFns.Calc_Grade(.Yr_Started_K, asofDate)
                age = SharedFns.Calc_Age(dob, asofDate)
                ' The review table is updated only when there are records to print.
                If RecordCount > 0 Then
                    Share_Rpts.Update_RevTbl(
                            .Student_Key, -31,
                            .School_No, ReportData)
                End If
            End With

            ' Rules are created only when ImmReqs is not already set. They are read from a file
            ' only when a file name comes back for the school's state.
            If ImmReqs Is Nothing Then
                ImmReqs = New ImmRex
                cSel = Share_Rpts.Get_ImmReqs_FN(Lcl_School.State)
                If cSel.Length > 0 Then
                    ix = ImmReqs.FromFile(cSel)
                End If
            End If

            ' The series check runs only when a record raises the current maximum. A result below
            ' -2 replaces no_cols with the count of that code's records plus one, which can lower
            ' it. For example, Treatment_No 8, four records of that code and a result of -12 give
            ' no_cols 5.
            no_cols = 6
            For ix = 0 To RecordCount - 1
                If no_cols < Immunz.Item(ix).Treatment_No Then
                    no_cols = Immunz.Item(ix).Treatment_No
                    If ImmReqs.Get_Reqs(Immunz.Item(ix).Immuniz_Code).Check_ImmSeries(Immunz, gndr, dob, grd, asofDate) < -2 Then
                        no_cols = Immunz.Count(Immunz.Item(ix).Immuniz_Code) + 1
                    End If
                End If
            Next ix
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptImmunzDtl:Reportstart")
        End Try
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Try
            ' CurrentIndex can reach Immunz.Count because the loop below steps past the last
            ' record itself.
            If CurrentIndex < 0 Then Exit Sub
            If CurrentIndex >= Immunz.Count Then Exit Sub
            '* Variable declarations
            Dim hn As Integer
            Dim ix As Integer
            Dim io As Integer
            Dim maxTrtNo As Integer
            Dim dateTxt As String
            Dim ln As String
            Dim lnx As String
            Dim Dash8 As String = New String("_"c, 8)
            Dim Exmpt As String
            Dim mDate As Date
            Dim FrstRec As Boolean
            Dim cSer As St_Immun
            Dim fnt_ul As New GrapeCity.ActiveReports.Document.Drawing.Font(txt_Immun_Name.Font,
                                                    GrapeCity.ActiveReports.Document.Drawing.FontStyle.Regular)

            ' Codes removed by the vaccine filter, and series with a blank name, get PrintSection
            ' alone. That leaves out the MoveLayout and NextRecord flags that a real line gets.
            hn = tImmunz_All.Find_Index(Immunz.Item(CurrentIndex).Immuniz_Code)
            If hn = -1 Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
                Exit Sub
            End If
            cSer = tImmunz_All.Item(hn)
            If cSer.Immuniz_Name.Trim.Length = 0 Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
                Exit Sub
            End If

            LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or
                           GrapeCity.ActiveReports.LayoutAction.NextRecord Or
                           GrapeCity.ActiveReports.LayoutAction.PrintSection

            ' mDate starts below the 1/3/1900 cutoff that means "no date". So a line with no
            ' deferral and no exemption prints an empty date.
            FrstRec = True
            Exmpt = ""
            mDate = #1/1/1900#

            txt_Date1.Text = ""
            txt_Date2.Text = ""
            txt_Date3.Text = ""
            txt_Date4.Text = ""
            txt_Date5.Text = ""
            txt_Date6.Text = ""
            txt_Date7.Text = ""
            txt_Date8.Text = ""
            txt_Date9.Text = ""

            ' Only the first matching note is shown, with starred text removed. With no note, the
            ' box collapses to zero height.
            eDocs.Clear()
            If eDocs.Get_ExtDocs(Immunz.Item(CurrentIndex).Student_Key, "Immunization Note", Immunz.Item(CurrentIndex).Immuniz_Code) > 0 Then
                txt_ImmNotes.Text = Share_Rpts.RemoveStarredText(eDocs.Item(0).LongDescription).Trim
                txt_ImmNotes.Visible = True
                txt_ImmNotes.Height = txt_Date1.Height
            Else
                txt_ImmNotes.Text = ""
                txt_ImmNotes.Visible = False
                txt_ImmNotes.Height = 0.0!
            End If
            ' Slots 0 to 17 hold Treatment_No 1 to 18. Dose numbers outside that range are not
            ' placed.
            ReDim immDates(17)
            For ix = 0 To 17
                immDates(ix) = ""
            Next
            maxTrtNo = 0
            ' Each pass reads one record of the current code. It then either steps CurrentIndex to
            ' the next record of the same code or sets FrstRec to finish the line.
            Do While CurrentIndex < Immunz.Count
                With Immunz.Item(CurrentIndex)
                    If FrstRec Then
                        txt_Immun_Name.Text = cSer.Immuniz_Name
                        txt_Immun_Name.Font = fnt_ul
                        FrstRec = False
                    End If
                    ' The latest deferral date wins. Only the first real exemption is kept, and
                    ' its date can raise mDate further.
                    If .Deferral_Date > #1/3/1900# Then
                        If mDate < .Deferral_Date Then
                            mDate = .Deferral_Date
                        End If
                    End If
                    If .Exemption.Length > 0 AndAlso
                         String.Compare(.Exemption, "Dummy", StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                        If Exmpt.Length = 0 Then
                            Exmpt = .Exemption
                            ' StartsWith here is case-sensitive, so only exemption texts with
                            ' these exact leading letters are shortened to a full word.
                            If Exmpt.StartsWith("Philo") Then
                                Exmpt = "Philosophical"
                            ElseIf Exmpt.StartsWith("Provi") Then
                                Exmpt = "Provisional"
                            ElseIf Exmpt.StartsWith("Grand") Then
                                Exmpt = "Grandfathered"
                            End If
                            If mDate < .Exemption_Date Then
                                mDate = .Exemption_Date
                            End If
                        End If
                    End If
                    If .Immunized_On < #1/3/1900# Then
                        ' Placeholder records from Fill_NoteRecs carry no dose. Setting
                        ' Treatment_No to 1 makes maxTrtNo at least 1.
                        If String.Compare(.Exemption, "Dummy", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            dateTxt = ""
                            .Treatment_No = 1
                            immDates(0) = ""
                        Else
                            dateTxt = ""
                        End If
                    Else
                        dateTxt = " " & .Immunized_On.ToString("M/dd/yy") & " "
                        ' Code 1004 adds its result text to the date. A result of three or more
                        ' characters other than neg or pos also goes on its own line below.
                        If .Immuniz_Code = 1004 Then
                            dateTxt = " " & dateTxt.Trim & Share_Rpts.Set_Imm_Result(.Imm_Result, False) & " "
                            If .Imm_Result.Length >= 3 AndAlso .Imm_Result <> "neg" AndAlso
                                    .Imm_Result <> "pos" Then
                                dateTxt &= CRLF & .Imm_Result & " "
                            End If
                        End If
                        ' Dose number n goes into slot n-1.
                        If .Treatment_No > 0 AndAlso .Treatment_No < 19 Then
                            immDates(.Treatment_No - 1) = dateTxt
                        End If
                    End If
                    If maxTrtNo < .Treatment_No Then maxTrtNo = .Treatment_No
                End With
                ' CurrentIndex moves on only when the next record has the same code or this is the
                ' last record. Otherwise it stays, so the NextRecord flag set above moves the
                ' report to the next code. On the last record, CurrentIndex becomes Immunz.Count
                ' and FrstRec closes the line.
                If CurrentIndex >= Immunz.Count() Then
                    FrstRec = True
                ElseIf CurrentIndex >= (RecordCount - 1) OrElse
                  CurrentIndex >= (Immunz.Count - 1) OrElse
                  Immunz.Item(CurrentIndex).Immuniz_Code = Immunz.Item(CurrentIndex + 1).Immuniz_Code Then
                    CurrentIndex += 1
                    FrstRec = CurrentIndex >= Immunz.Count
                Else
                    FrstRec = True
                End If

                If FrstRec Then
                    If mDate < #1/3/1900# Then
                        dateTxt = ""
                    Else
                        dateTxt = " " & mDate.ToString("M/dd/yy") & " "
                    End If
                    ' The seventh column shows the exemption. The eighth shows the latest deferral
                    ' or exemption date.
                    txt_Date7.Text = Exmpt
                    txt_Date7.Font = fnt_ul
                    txt_Date8.Text = dateTxt
                    ' io starts as the series length from the master list and ends as the number
                    ' of slots to mark.
                    io = cSer.Series
                    If is_Oregon Then
                        '* Find the Most Last Year vaccination should be given:
                        hn = State_ImmReqs.Det_OR_Imm_Category(Immunz, cSer.Immuniz_Code, dob, enrld, grd, age, asofDate, dateTxt)
                        txt_Date9.Text = dateTxt

                        ' Category 7 overwrites slots 0 to 6 completely: "-" up to and including
                        ' slot io, empty after it. Any dose dates in those slots are therefore not
                        ' shown. With io 3, slots 0 to 3 get "-".
                        If hn = 7 Then
                            For ix = 0 To 6
                                If ix <= io Then
                                    immDates(ix) = "-"
                                Else
                                    immDates(ix) = ""
                                End If
                            Next ix

                        ElseIf hn <= 2 OrElse hn >= 6 Then
                            '*   Fold Category of None, Imm. Complete, and Suspended to blank:
                            For ix = 0 To 6
                                ' Only slots with fewer than two characters are cleared, so dose
                                ' dates, which are longer, stay.
                                If immDates(ix).Trim.Length < 2 Then
                                    immDates(ix) = ""
                                End If
                            Next ix
                        ElseIf hn = 3 OrElse hn = 4 OrElse hn = 5 Then
                            ' One slot beyond the series length is marked when the doses given
                            ' reach that length, the series is under 7, and the record at
                            ' CurrentIndex is not code 1008 or 1009. For example, series 3 with
                            ' maxTrtNo 3 marks empty slots 0 to 3.
                            If maxTrtNo >= io AndAlso io < 7 AndAlso hn <> 7 AndAlso
                            CurrentIndex < Immunz.Count AndAlso Immunz.Item(CurrentIndex).Immuniz_Code <> 1008 AndAlso
                            Immunz.Item(CurrentIndex).Immuniz_Code <> 1009 Then
                                io += 1
                            End If

                            If io > 18 Then io = 18
                            For ix = 0 To io - 1
                                '*   For Categories of Incomplete, Entry Req'd
                                If immDates(ix).Length < 2 Then
                                    immDates(ix) = "-"
                                End If
                            Next ix
                        End If
                    Else
                        ' The check result picks which slots to mark. At 0 or above, the loop runs
                        ' from 0 to -1 and marks nothing. Below -3, io is |hn+10| mod 20 and hn is
                        ' this code's record count plus one: -13 with two records checks slot 2
                        ' only. From -3 to -1, slots 0 and 1 are checked.
                        hn = ImmReqs.Get_Reqs(cSer.Immuniz_Code).Check_ImmSeries(Immunz, gndr, dob, grd, asofDate)
                        If hn >= 0 Then
                            hn = 0
                            io = 1
                        ElseIf hn < -3 Then
                            io = Math.Abs(hn + 10) Mod 20
                            hn = Immunz.Count(cSer.Immuniz_Code) + 1
                        Else
                            io = 1
                            hn = io + 1
                        End If
                        If hn > 18 Then hn = 18
                        If io < 1 Then io = 1
                        ' An empty slot gets "-". A filled slot passes the mark to the next empty
                        ' slot one or two ahead. The ix < 17 and ix < 16 guards keep those lookups
                        ' within slot 17.
                        For ix = io - 1 To hn - 1
                            dateTxt = immDates(ix)
                            If dateTxt.Length = 0 Then
                                immDates(ix) = "-"
                            ElseIf ix < 17 AndAlso immDates(ix + 1).Length = 0 Then
                                immDates(ix + 1) = "-"
                            ElseIf ix < 16 AndAlso immDates(ix + 2).Length = 0 Then
                                immDates(ix + 2) = "-"
                            End If
                        Next ix
                    End If

                    ' hn is reused here as the index of the first "-" in all 18 slots, or -1 if
                    ' there is none. Only that slot is drawn as an underline.
                    hn = -1
                    ix = immDates.GetUpperBound(0)
                    For io = 0 To ix
                        dateTxt = immDates(io)
                        If dateTxt.Length > 0 AndAlso dateTxt = "-" Then
                            hn = io
                            Exit For
                        End If
                    Next io

                    ' Each of the six printed columns stacks slots io, io+6 and io+12. For
                    ' example, a date in slot 0 plus the first "-" in slot 6 shows the date above
                    ' eight underscores. Any later "-" prints as spaces in the top line and as
                    ' nothing below it. "___" fills the middle line when only the bottom line has
                    ' text.
                    For io = 0 To 5
                        dateTxt = immDates(io)
                        If dateTxt.Length > 0 AndAlso dateTxt = "-" Then
                            If hn = io Then
                                dateTxt = Dash8
                            Else
                                dateTxt = "        "
                            End If
                        End If
                        ln = immDates(io + 6)
                        If ln = "-" Then
                            If hn = (io + 6) Then
                                ln = Dash8
                            Else
                                ln = ""
                            End If
                        End If
                        lnx = immDates(io + 12)
                        If lnx = "-" Then
                            If hn = (io + 12) Then
                                lnx = Dash8
                            Else
                                lnx = ""
                            End If
                        End If
                        If ln.Length > 0 AndAlso lnx.Length > 0 Then
                            ln = CRLF & ln & CRLF & lnx
                        ElseIf lnx.Length > 0 Then
                            ln = CRLF & "___" & CRLF & lnx
                        ElseIf ln.Length > 0 Then
                            ln = CRLF & ln
                        End If
                        If ln.Length > 0 Then
                            dateTxt = dateTxt & ln
                        End If
                        Select Case io
                            Case 0 : txt_Date1.Text = dateTxt
                            Case 1 : txt_Date2.Text = dateTxt
                            Case 2 : txt_Date3.Text = dateTxt
                            Case 3 : txt_Date4.Text = dateTxt
                            Case 4 : txt_Date5.Text = dateTxt
                            Case 5 : txt_Date6.Text = dateTxt
                        End Select
                    Next io
                    ' The line is complete, so the loop ends. The next code's records start on a
                    ' new Format call.
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptImmunzDtl:Detail")
        End Try
    End Sub

    ''' <summary>
    ''' For each of the student's notes whose Seq_No matches no loaded code, a placeholder record is
    ''' added so the note still gets its own line. The inner loop recounts tmp_immunz each time, so
    ''' two notes with the same unmatched code add only one record. Nothing is added when there are
    ''' no records, because the student key comes from the first record.
    ''' </summary>
    Private Sub Fill_NoteRecs(ByRef tmp_immunz As Immunizations)
        If tmp_immunz.Count > 0 Then
            eDocs.Clear()
            If eDocs.Get_ExtDocs(tmp_immunz.Item(0).Student_Key, "Immunization Note") > 0 Then
                Dim ix As Integer
                Dim io As Integer
                Dim noteCode As Integer
                Dim found As Boolean
                For ix = 0 To eDocs.Count - 1
                    noteCode = eDocs.Item(ix).Seq_No
                    found = False
                    For io = 0 To tmp_immunz.Count - 1
                        If noteCode = tmp_immunz.Item(io).Immuniz_Code Then
                            found = True : Exit For
                        End If
                    Next io
                    If Not found Then
                        Dim rImm As New Immunization
                        rImm.Student_Key = tmp_immunz.Item(0).Student_Key
                        rImm.Immuniz_Code = noteCode
                        rImm.Treatment_No = 0
                        rImm.Exemption = "Dummy"
                        rImm.Exemption_Date = Date.Today
                        tmp_immunz.Add(rImm)
                    End If
                Next ix
            End If
        End If
    End Sub

    ''' <summary>
    ''' Below 12 columns, each column label names one dose. At 12 or more, each label names two. The
    ''' Select then relabels only the columns that carry an extra dose. For no_cols 7 to 11, the
    ''' first no_cols-6 columns get two numbers. For 13 to 18, the first no_cols-12 columns get
    ''' three numbers and the rest keep two. For example, 14 gives "1/7/13", "2/8/14", then
    ''' "3rd/9th" through "6th/12th".
    ''' </summary>
    Private Sub GroupHdr_Format(sender As Object, e As EventArgs) Handles GroupHdr.Format
        Try
            lbl_Immun_Name.Text = "Immunization      "
            If no_cols < 12 Then
                lbl_Date01.Text = "1st"
                lbl_Date02.Text = "2nd"
                lbl_Date03.Text = "3rd"
                lbl_Date04.Text = "4th"
                lbl_Date05.Text = "5th"
                lbl_Date06.Text = "6th"
            Else
                lbl_Date01.Text = "1st/7th"
                lbl_Date02.Text = "2nd/8th"
                lbl_Date03.Text = "3rd/9th"
                lbl_Date04.Text = "4th/10th"
                lbl_Date05.Text = "5th/11th"
                lbl_Date06.Text = "6th/12th"
            End If

            lbl_Date07.Text = "Exempt"
            lbl_Date08.Text = "Exempt/ Next Due"

            Select Case no_cols
                Case 7
                    lbl_Date01.Text = "1st/7th"
                Case 8
                    lbl_Date01.Text = "1st/7th"
                    lbl_Date02.Text = "2nd/8th"
                Case 9
                    lbl_Date01.Text = "1st/7th"
                    lbl_Date02.Text = "2nd/8th"
                    lbl_Date03.Text = "3rd/9th"
                Case 10
                    lbl_Date01.Text = "1st/7th"
                    lbl_Date02.Text = "2nd/8th"
                    lbl_Date03.Text = "3rd/9th"
                    lbl_Date04.Text = "4th/10th"
                Case 11
                    lbl_Date01.Text = "1st/7th"
                    lbl_Date02.Text = "2nd/8th"
                    lbl_Date03.Text = "3rd/9th"
                    lbl_Date04.Text = "4th/10th"
                    lbl_Date05.Text = "5th/11th"
                Case 12
                Case 13
                    lbl_Date01.Text = "1/7/13"
                Case 14
                    lbl_Date01.Text = "1/7/13"
                    lbl_Date02.Text = "2/8/14"
                Case 15
                    lbl_Date01.Text = "1/7/13"
                    lbl_Date02.Text = "2/8/14"
                    lbl_Date03.Text = "3/9/15"
                Case 16
                    lbl_Date01.Text = "1/7/13"
                    lbl_Date02.Text = "2/8/14"
                    lbl_Date03.Text = "3/9/15"
                    lbl_Date04.Text = "4/10/16"
                Case 17
                    lbl_Date01.Text = "1/7/13"
                    lbl_Date02.Text = "2/8/14"
                    lbl_Date03.Text = "3/9/15"
                    lbl_Date04.Text = "4/10/16"
                    lbl_Date05.Text = "5/11/17"
                Case 18
                    lbl_Date01.Text = "1/7/13"
                    lbl_Date02.Text = "2/8/14"
                    lbl_Date03.Text = "3/9/15"
                    lbl_Date04.Text = "4/10/16"
                    lbl_Date05.Text = "5/11/17"
                    lbl_Date06.Text = "6/12/18"
            End Select

            ' For Oregon, the ninth column holds the category text from Detail_Format. Its header
            ' is right-aligned and its values left-aligned.
            If is_Oregon Then
                lbl_Date09.Text = "Category"
                lbl_Date09.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Right
                txt_Date9.Alignment = GrapeCity.ActiveReports.Document.Section.TextAlignment.Left
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptImmunzDtl:GroupHdr_Format")
        End Try
    End Sub

End Class
