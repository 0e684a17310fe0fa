' Prints one assessment record from Visit_ImpAsses together with the date, time-in and campus of
' its visit. ReportStart loads the assessments using the selection text held in Tag and cancels
' the report when there is no ReportData or nothing matches. It then looks up the visit log and
' school for the first record and stores them in fields that Detail_Format later reads.
' Detail_Format ticks checkboxes by searching the record's text fields for bracketed upper-case
' tokens, and puts any text after the last closing bracket into the matching Other box. Option
' Compare Text makes this file's = string comparisons case-insensitive.
Option Compare Text
Imports GrapeCity.ActiveReports.Document.Section

Public Class RptImpAss_Gen
    Inherits NABaseSubRpt
    ''' <summary>
    ''' These are filled in ReportStart and read in Detail_Format. The school list is loaded only
    ''' when a visit log row was found, so it can stay empty.
    ''' </summary>
    Private schls As NAV4_DBAcc.Schools
    Private vsts As NAV4_DBAcc.Visit_Logs
    Private ImpAsses As NAV4_DBAcc.Visit_ImpAsses

    Private Sub RptImpAss_Gen_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' The selection string comes from Tag and goes unchanged to Load_col, which returns the
        ' number of rows it loaded.
        Dim sqlSel As String = Tag.ToString

        If ReportData Is Nothing Then
            Me.Cancel()
            Return
        End If
        ImpAsses = New NAV4_DBAcc.Visit_ImpAsses
        RecordCount = ImpAsses.Load_col(sqlSel)
        If naTrace Then Logit.LogMulti("RptImpAss_Gen:Start - Selection='" & sqlSel & "'; Count=" & RecordCount.ToString)

        ' When no assessment matches there is nothing to print, so the report is cancelled rather
        ' than run empty.
        If RecordCount = 0 Then
            Me.Cancel()
            Return
        End If

        ' This forces a single detail pass even when several assessments matched, and
        ' Detail_Format also skips any index past 0.
        RecordCount = 1
        schls = New NAV4_DBAcc.Schools
        vsts = New NAV4_DBAcc.Visit_Logs

        ' The visit and school come from the first loaded assessment, the one that is printed.
        With ImpAsses(0)
            vsts.Get_Log(.Student_Key, .Visit_No)
            If vsts.Count > 0 Then
                ' When the visit has several log rows, the last one supplies the school, and
                ' Detail_Format reads that same last row for the date and time.
                schls.Get_Schools(vsts(vsts.Count - 1).School_No)
            End If
        End With

    End Sub


    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Dim tmpNote As String = ""

        Try
            ' Only the first row is printed
            If CurrentIndex >= 1 Then Exit Sub
            ' The date, time-in and campus labels are blanked when ReportStart found no visit log.
            ' The campus label is also blanked when a log exists but its school was not found.
            With vsts
                If .Count > 0 Then
                    With .Item(.Count - 1)
                        lbl_AssessDate.Text = .Visit_Date.ToString("M/d/yy")
                        lbl_TimeIn.Text = NAV4_DBAcc.SharedFns.FmtTime(.Time_In)
                    End With
                    With schls
                        If .Count > 0 Then
                            lbl_Campus.Text = .Item(0).School_Name
                        Else
                            lbl_Campus.Text = ""
                        End If
                    End With
                Else
                    lbl_AssessDate.Text = ""
                    lbl_TimeIn.Text = ""
                    lbl_Campus.Text = ""
                End If
            End With

            With ImpAsses.Item(CurrentIndex)
                txt_ReferReason.Text = .ReferReason
                txt_ReferBy.Text = .ReferBy
                txt_Witnesses.Text = .Witnesses
                txt_AdminPresent.Text = .AdminPresent
                txt_AssessLocation.Text = .AssessLocation
                ' Contains is a case-sensitive method that Option Compare Text does not govern, so
                ' the field is upper-cased before searching. A value naming both words ticks both
                ' boxes.
                chk_Assess_Refused.Checked = (.Unable2Assess.ToUpper.Contains("REFUSED"))
                chk_Assess_UnCoop.Checked = (.Unable2Assess.ToUpper.Contains("UNCOOPERATIVE"))
                tmpNote = .Came2School.ToUpper
                chk_Arrived_0.Checked = tmpNote.Contains("DROVE SELF")
                chk_Arrived_1.Checked = tmpNote.Contains("WITH SOMEONE ELSE")
                chk_Arrived_2.Checked = tmpNote.Contains("CAME ON BUS")

                ' Y ticks the yes box and N ticks the no box. Any other value, including an empty
                ' one, leaves both unticked.
                chk_InitQuestion_1.Checked = (.AnswersID.ToUpper = "Y")
                chk_InitQuestion_0.Checked = (.AnswersID.ToUpper = "N")
                txt_IllnessInjury.Text = .MedCondition
                chk_IllnessInjuryDenies.Checked = .MedConditionDenies
                txt_Medications.Text = .Medications
                txt_MedicationsTime.Text = NAV4_DBAcc.SharedFns.FmtTime(.MedicationTime)
                chk_MedicationsDenies.Checked = .MedicationsDenies
                txt_TimeAteLast.Text = NAV4_DBAcc.SharedFns.FmtTime(.LastMealTime)
                txt_AteWhat.Text = .LastMeal
                txt_TimeSleptLast.Text = NAV4_DBAcc.SharedFns.FmtTime(.LastSleptTime)
                ' With only # placeholders, 7.5 prints as 7.5 and a zero duration prints as an
                ' empty box.
                txt_SleptHours.Text = .LastSleptDur.ToString("##.##")
                tmpNote = .MentEmoStatus.ToUpper
                chk_MentalEmotional_00.Checked = tmpNote.Contains("[ALERT]")
                chk_MentalEmotional_01.Checked = tmpNote.Contains("[ANXIOUS]")
                chk_MentalEmotional_02.Checked = tmpNote.Contains("[CONFUSED]")
                chk_MentalEmotional_03.Checked = tmpNote.Contains("[DAZED]")
                chk_MentalEmotional_04.Checked = tmpNote.Contains("[DEPRESSED]")
                chk_MentalEmotional_10.Checked = tmpNote.Contains("[DISTANT LOOK]")
                chk_MentalEmotional_11.Checked = tmpNote.Contains("[DISTORTED TIME]")
                chk_MentalEmotional_12.Checked = tmpNote.Contains("[DROWSY]")
                chk_MentalEmotional_13.Checked = tmpNote.Contains("[EUPHORIC]")
                chk_MentalEmotional_14.Checked = tmpNote.Contains("[EXCITED]")
                chk_MentalEmotional_20.Checked = tmpNote.Contains("[HALLUCINATING]")
                chk_MentalEmotional_21.Checked = tmpNote.Contains("[JITTERY]")
                chk_MentalEmotional_22.Checked = tmpNote.Contains("[LETHARGIC]")
                chk_MentalEmotional_23.Checked = tmpNote.Contains("[ORIENTED X3]")
                chk_MentalEmotional_24.Checked = tmpNote.Contains("[PARANOID]")
                chk_MentalEmotional_30.Checked = tmpNote.Contains("[POOR HYGIENE]")
                chk_MentalEmotional_31.Checked = tmpNote.Contains("[RELAXED]")
                chk_MentalEmotional_32.Checked = tmpNote.Contains("[SCARED]")
                chk_MentalEmotional_33.Checked = tmpNote.Contains("[SLEEPY]")
                If .MentEmoStatus.Contains("]") Then
                    ' Text after the last ] goes to the Other box. For example, "[ALERT] pale" has
                    ' its last ] at index 6, so Substring(7) of the padded "[ALERT] pale " gives "
                    ' pale ". A status that ends in ] yields a single space.
                    txt_MentalEmotional_Other.Text = ("" & .MentEmoStatus & " ").Substring(.MentEmoStatus.LastIndexOf("]") + 1)
                Else
                    txt_MentalEmotional_Other.Text = .MentEmoStatus
                End If

                tmpNote = .SpeechAssess.ToUpper
                chk_Speech_0.Checked = tmpNote.Contains("[RAPID]")
                chk_Speech_1.Checked = tmpNote.Contains("[RASPY]")
                chk_Speech_2.Checked = tmpNote.Contains("[SLOW]")
                chk_Speech_3.Checked = tmpNote.Contains("[SLURRED]")
                Chk_Speech_4.Checked = tmpNote.Contains("[NONE]")
                ' This uses the same split as the mental status: the tokens drive the boxes, and
                ' the remainder after the last ] fills the Other text. With no ] at all, the whole
                ' text is shown.
                If tmpNote.Contains("]") Then
                    txt_SpeechOther.Text = ("" & .SpeechAssess & " ").Substring(.SpeechAssess.LastIndexOf("]") + 1)
                Else
                    txt_SpeechOther.Text = .SpeechAssess
                End If

                tmpNote = .BreathAssess.ToUpper
                chk_Breath_0.Checked = tmpNote.Contains("[CHEMICAL]")
                chk_Breath_1.Checked = tmpNote.Contains("[ETOH-LIKE]")
                chk_Breath_2.Checked = tmpNote.Contains("[MARIJUANA-LIKE]")
                chk_Breath_3.Checked = tmpNote.Contains("[RANCID]")
                chk_Breath_4.Checked = tmpNote.Contains("[SWEET]")
                Chk_Breath_5.Checked = tmpNote.Contains("[NONE]")
                If tmpNote.Contains("]") Then
                    txt_BreathOther.Text = ("" & .BreathAssess & " ").Substring(.BreathAssess.LastIndexOf("]") + 1)
                Else
                    txt_BreathOther.Text = .BreathAssess
                End If

                ' Under the ### format, a pulse of 72 prints as 72 and a pulse of 0 prints blank.
                txt_InitialPulse.Text = .PulseInitial.ToString("###")
                txt_OtherComments_Prelim.Text = .GeneralNotes

                ' As with AnswersID, only a value equal to Y or N ticks a box.
                chk_AtRisk_General_1.Checked = (.AtRisk_Gen.ToUpper = "Y")
                chk_AtRisk_General_0.Checked = (.AtRisk_Gen.ToUpper = "N")

            End With

        Catch ex As Exception
            ' Any exception raised while filling the fields is handed to Err_Hndler together with
            ' ReportData.UserCancelled and a label text.
            Call Err_Hndler(ex, ReportData.UserCancelled, "RptVisionDtl:Detail_Format")
        End Try
    End Sub
End Class
