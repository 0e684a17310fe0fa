' Option Compare Text makes every `=` string test in this file case-insensitive, but it has no
' effect on String.Contains, which is why the tag checks below upper-case the stored text before
' searching. The file loads one impairment-assessment record, cur_impAss_Rec, into the window's
' controls in a single pass, grouped into parts A through E. Yes/no answers become a pair of
' checkboxes, multi-choice answers are found by searching one stored string for fixed tags, and
' numbers and times are formatted into text boxes. FillForm reads the record and writes the
' controls; it never changes the record.
Option Compare Text

Imports System.Data.SqlClient

Imports NAV4_DBAcc
Imports DorvaLor
Imports NA_rtfEditor

Partial Public Class ImpairAssess
    Inherits System.Windows.Window

#Region " FILL FORM FROM DB"

    ''' <summary>
    ''' Expects cur_impAss_Rec to be filled before it runs. Every string member it reads must be
    ''' non-Nothing, because calling ToUpper or Contains on Nothing throws a NullReferenceException.
    ''' </summary>
    Private Sub FillForm()
        With cur_impAss_Rec
            'Part A
            txt_ReferReason.Text = .ReferReason
            txt_ReferBy.Text = .ReferBy
            txt_Witnesses.Text = .Witnesses
            txt_AdminPresent.Text = .AdminPresent
            txt_AssessLocation.Text = .AssessLocation
            ' Both flags are found by substring search in the same string, so a value containing
            ' both words checks both boxes.
            chk_Assess_Refused.IsChecked = .Unable2Assess.ToUpper.Contains("REFUSED")
            chk_Assess_UnCoop.IsChecked = .Unable2Assess.ToUpper.Contains("UNCOOPERATIVE")
            ' The arrival field is matched on phrases rather than exact values, so several options
            ' can be checked at once, or none if no phrase appears.
            Dim Came2Sch As String = .Came2School.ToUpper
            chk_Arrived_0.IsChecked = Came2Sch.Contains("DROVE SELF")
            chk_Arrived_1.IsChecked = Came2Sch.Contains("WITH SOMEONE ELSE")
            chk_Arrived_2.IsChecked = Came2Sch.Contains("CAME ON BUS")
            ' Each Y/N field drives two checkboxes. Any other value, such as an empty string,
            ' leaves both unchecked, so an unanswered question shows as blank rather than "No".
            chk_InitQuestion_1.IsChecked = .AnswersID.ToUpper = "Y"
            chk_InitQuestion_0.IsChecked = .AnswersID.ToUpper = "N"
            txt_IllnessInjury.Text = .MedCondition
            chk_IllnessInjuryDenies.IsChecked = .MedConditionDenies
            txt_Medications.Text = .Medications
            ' The three times go through SharedFns.FmtTime, so the displayed form depends on that
            ' helper.
            txt_MedicationsTime.Text = SharedFns.FmtTime(.MedicationTime)
            chk_MedicationsDenies.IsChecked = .MedicationsDenies
            txt_TimeAteLast.Text = SharedFns.FmtTime(.LastMealTime)
            txt_AteWhat.Text = .LastMeal
            txt_TimeSleptLast.Text = SharedFns.FmtTime(.LastSleptTime)
            ' With "#" placeholders a zero value formats as an empty string, so 0 hours shows a
            ' blank box. For example, 7.5 gives "7.5" and 8 gives "8".
            txt_SleptHours.Text = .LastSleptDur.ToString("##.##")

            'Part B
            Dim MentEmotio As String = .MentEmoStatus.ToUpper
            ' The status is stored as bracketed tags, followed by optional free text, for example
            ' "[ALERT][DROWSY]seems tired". Each checkbox is set when its exact bracketed tag
            ' appears anywhere in the upper-cased copy.
            chk_MentalEmotional_00.IsChecked = MentEmotio.Contains("[ALERT]")
            chk_MentalEmotional_01.IsChecked = MentEmotio.Contains("[ANXIOUS]")
            chk_MentalEmotional_02.IsChecked = MentEmotio.Contains("[CONFUSED]")
            chk_MentalEmotional_03.IsChecked = MentEmotio.Contains("[DAZED]")
            chk_MentalEmotional_04.IsChecked = MentEmotio.Contains("[DEPRESSED]")

            chk_MentalEmotional_10.IsChecked = MentEmotio.Contains("[DISTANT LOOK]")
            chk_MentalEmotional_11.IsChecked = MentEmotio.Contains("[DISTORTED TIME]")
            chk_MentalEmotional_12.IsChecked = MentEmotio.Contains("[DROWSY]")
            chk_MentalEmotional_13.IsChecked = MentEmotio.Contains("[EUPHORIC]")
            chk_MentalEmotional_14.IsChecked = MentEmotio.Contains("[EXCITED]")

            chk_MentalEmotional_20.IsChecked = MentEmotio.Contains("[HALLUCINATING]")
            chk_MentalEmotional_21.IsChecked = MentEmotio.Contains("[JITTERY]")
            chk_MentalEmotional_22.IsChecked = MentEmotio.Contains("[LETHARGIC]")
            chk_MentalEmotional_23.IsChecked = MentEmotio.Contains("[ORIENTED X3]")
            chk_MentalEmotional_24.IsChecked = MentEmotio.Contains("[PARANOID]")

            chk_MentalEmotional_30.IsChecked = MentEmotio.Contains("[POOR HYGIENE]")
            chk_MentalEmotional_31.IsChecked = MentEmotio.Contains("[RELAXED]")
            chk_MentalEmotional_32.IsChecked = MentEmotio.Contains("[SCARED]")
            chk_MentalEmotional_33.IsChecked = MentEmotio.Contains("[SLEEPY]")


            ' The free-text "Other" part is everything after the last "]". If there is no "]", the
            ' whole string counts as free text.
            If .MentEmoStatus.Contains("]") Then
                ' A space is appended before Substring, so the start index (last "]" position + 1)
                ' always lies inside the string. For "[ALERT]tired", "]" is at index 6, so
                ' Substring(7) of "[ALERT]tired " gives "tired ", trailing space included.
                txt_MentalEmotional_Other.Text = (.MentEmoStatus & " ").Substring(.MentEmoStatus.LastIndexOf("]") + 1)
            Else
                txt_MentalEmotional_Other.Text = .MentEmoStatus
            End If

            ' Speech uses the same tag-plus-trailing-text layout as the mental and emotional
            ' status above.
            Dim SpeechAss As String = .SpeechAssess.ToUpper
            chk_Speech_0.IsChecked = SpeechAss.Contains("[RAPID]")
            chk_Speech_1.IsChecked = SpeechAss.Contains("[RASPY]")
            chk_Speech_2.IsChecked = SpeechAss.Contains("[SLOW]")
            chk_Speech_3.IsChecked = SpeechAss.Contains("[SLURRED]")
            chk_Speech_4.IsChecked = SpeechAss.Contains("[NONE]")
            ' The search runs on the upper-cased copy, but Substring takes from the original, so
            ' the free text keeps its stored casing.
            If SpeechAss.Contains("]") Then
                txt_SpeechOther.Text = (.SpeechAssess & " ").Substring(.SpeechAssess.LastIndexOf("]") + 1)
            Else
                txt_SpeechOther.Text = .SpeechAssess
            End If


            ' Breath uses the same layout; each tag, including "[NONE]", is an independent
            ' checkbox.
            Dim BreathAss As String = .BreathAssess.ToUpper
            chk_Breath_0.IsChecked = BreathAss.Contains("[CHEMICAL]")
            chk_Breath_1.IsChecked = BreathAss.Contains("[ETOH-LIKE]")
            chk_Breath_2.IsChecked = BreathAss.Contains("[MARIJUANA-LIKE]")
            chk_Breath_3.IsChecked = BreathAss.Contains("[RANCID]")
            chk_Breath_4.IsChecked = BreathAss.Contains("[SWEET]")
            chk_Breath_5.IsChecked = BreathAss.Contains("[NONE]")
            If BreathAss.Contains("]") Then
                txt_BreathOther.Text = (.BreathAssess & " ").Substring(.BreathAssess.LastIndexOf("]") + 1)
            Else
                txt_BreathOther.Text = .BreathAssess
            End If

            ' A pulse of 0 formats as an empty string under "###", so an unrecorded reading shows
            ' blank.
            txt_InitialPulse.Text = .PulseInitial.ToString("###")
            txt_OtherComments_Prelim.Text = .GeneralNotes

            ' The general at-risk answer uses the same Y/N pairing as above.
            chk_AtRisk_General_1.IsChecked = .AtRisk_Gen.ToUpper = "Y"
            chk_AtRisk_General_0.IsChecked = .AtRisk_Gen.ToUpper = "N"

            'Part C
            chk_Eye_Contacts_1.IsChecked = .Eye_ContactsGlasses.ToUpper = "Y"
            chk_Eye_Contacts_0.IsChecked = .Eye_ContactsGlasses.ToUpper = "N"
            ' The eye yes/no questions follow the same two-checkbox rule, where a value other than
            ' Y or N clears both.
            chk_Eye_Tracking_1.IsChecked = .Eye_EqualTracking.ToUpper = "Y"
            chk_Eye_Tracking_0.IsChecked = .Eye_EqualTracking.ToUpper = "N"
            chk_Eye_PupilSize_1.IsChecked = .Eye_EqualPupilSize.ToUpper = "Y"
            chk_Eye_PupilSize_0.IsChecked = .Eye_EqualPupilSize.ToUpper = "N"
            chk_Eye_Nystagmus_1.IsChecked = .Eye_RestingNystagmus.ToUpper = "Y"
            chk_Eye_Nystagmus_0.IsChecked = .Eye_RestingNystagmus.ToUpper = "N"

            ' Conjunctiva is compared as a whole value rather than by substring, so only exactly
            ' "NORMAL" or "REDNESS" checks a box.
            chk_Eye_Conjunctiva_0.IsChecked = .Eye_Conjunctiva.ToUpper = "NORMAL"
            chk_Eye_Conjunctiva_1.IsChecked = .Eye_Conjunctiva.ToUpper = "REDNESS"

            ' The general observation tags set the checkboxes, but the free-text box is filled
            ' from the separate Eye_OtherNotes field, not from text after the tags.
            Dim EyeGeneralObs As String = .Eye_GeneralObs.ToUpper
            chk_Eye_GeneralObs_0.IsChecked = EyeGeneralObs.Contains("[NORMAL]")
            chk_Eye_GeneralObs_1.IsChecked = EyeGeneralObs.Contains("[BLOODSHOT]")
            chk_Eye_GeneralObs_2.IsChecked = EyeGeneralObs.Contains("[WATERY]")
            txt_Eye_GeneralObs.Text = .Eye_OtherNotes

            ' Each of the three fields holds two-letter codes. The first letter, L or R, picks
            ' checkbox 0 or 1, and the second letter, P or N, picks the P or NP group. "LPRN", for
            ' example, checks P_0 and NP_1.
            Dim SmoothPursuit As String = .Nyst_SmoothPursuit.ToUpper
            chk_Eye_SmoothPursuit_P_0.IsChecked = SmoothPursuit.Contains("LP")
            chk_Eye_SmoothPursuit_P_1.IsChecked = SmoothPursuit.Contains("RP")
            chk_Eye_SmoothPursuit_NP_0.IsChecked = SmoothPursuit.Contains("LN")
            chk_Eye_SmoothPursuit_NP_1.IsChecked = SmoothPursuit.Contains("RN")

            Dim MaxDeviation As String = .Nyst_MaxDeviation.ToUpper
            chk_Eye_DistinctNyst_P_0.IsChecked = MaxDeviation.Contains("LP")
            chk_Eye_DistinctNyst_P_1.IsChecked = MaxDeviation.Contains("RP")
            chk_Eye_DistinctNyst_NP_0.IsChecked = MaxDeviation.Contains("LN")
            chk_Eye_DistinctNyst_NP_1.IsChecked = MaxDeviation.Contains("RN")

            Dim OnsetNyst As String = .Nyst_OnsetOf.ToUpper
            chk_Eye_OnsetNyst_P_0.IsChecked = OnsetNyst.Contains("LP")
            chk_Eye_OnsetNyst_P_1.IsChecked = OnsetNyst.Contains("RP")
            chk_Eye_OnsetNyst_NP_0.IsChecked = OnsetNyst.Contains("LN")
            chk_Eye_OnsetNyst_NP_1.IsChecked = OnsetNyst.Contains("RN")
            ' These fields are compared without ToUpper, but Option Compare Text still makes the
            ' match case-insensitive, so "p" also checks the box.
            chk_Eye_VerticalNyst_1.IsChecked = .Nyst_Vertical = "P"
            chk_Eye_VerticalNyst_0.IsChecked = .Nyst_Vertical = "N"

            chk_Eye_LackConvergence_1.IsChecked = .Nyst_Convergence = "P"
            chk_Eye_LackConvergence_0.IsChecked = .Nyst_Convergence = "N"

            ' Pupil sizes use "##.#", so 0 shows blank and 4.0 shows "4".
            txt_Eye_RoomLight_L.Text = .EyePS_RoomLight_L.ToString("##.#")
            txt_Eye_RoomLight_R.Text = .EyePS_RoomLight_R.ToString("##.#")
            txt_Eye_Darkness_L.Text = .EyePS_Darkness_L.ToString("##.#")
            txt_Eye_Darkness_R.Text = .EyePS_Darkness_R.ToString("##.#")
            txt_Eye_DirectLight_L.Text = .EyePS_DirectLight_L.ToString("##.#")
            txt_Eye_DirectLight_R.Text = .EyePS_DirectLight_R.ToString("##.#")

            ' Reaction to light is matched by substring, so several options can show checked if
            ' the stored text names more than one.
            Dim EyeReact2Light As String = .EyePS_Reaction2Light.ToUpper
            chk_Eye_React2Light_0.IsChecked = EyeReact2Light.Contains("LITTLE/NONE")
            chk_Eye_React2Light_1.IsChecked = EyeReact2Light.Contains("SLOW")
            chk_Eye_React2Light_2.IsChecked = EyeReact2Light.Contains("NORMAL")
            ' Rebound dilation uses the same P/N pairing as the nystagmus fields, and the eye
            ' at-risk answer follows it as a Y/N pair.
            chk_Eye_ReboundDilation_1.IsChecked = .EyePS_ReboundDilation = "P"
            chk_Eye_ReboundDilation_0.IsChecked = .EyePS_ReboundDilation = "N"
            chk_AtRisk_Eye_1.IsChecked = .AtRisk_Eye.ToUpper = "Y"
            chk_AtRisk_Eye_0.IsChecked = .AtRisk_Eye.ToUpper = "N"


            'Part D
            chk_EyelidTremors_1.IsChecked = .Romberg_EyelidTremors.ToUpper = "Y"
            chk_EyelidTremors_0.IsChecked = .Romberg_EyelidTremors.ToUpper = "N"
            chk_BodyTremors_1.IsChecked = .Romberg_BodyTremors.ToUpper = "Y"
            chk_BodyTremors_0.IsChecked = .Romberg_BodyTremors.ToUpper = "N"
            chk_SwaySide2Side_1.IsChecked = .Romberg_SwaySide2Side.ToUpper = "Y"
            chk_SwaySide2Side_0.IsChecked = .Romberg_SwaySide2Side.ToUpper = "N"
            ' Sway distances and leg-stand counts are formatted by Share_Rpts.FmtNumber with its
            ' second argument False.
            txt_SwaySide2Side.Text = Share_Rpts.FmtNumber(.Romberg_SwaySide2Side_Dist, False)
            chk_SwayFront2Back_1.IsChecked = .Romberg_SwayFront2Back.ToUpper = "Y"
            chk_SwayFront2Back_0.IsChecked = .Romberg_SwayFront2Back.ToUpper = "N"
            txt_SwayFront2Back.Text = Share_Rpts.FmtNumber(.Romberg_SwayFront2Back_Dist, False)
            chk_SwayCircular_1.IsChecked = .Romberg_SwayCircular.ToUpper = "Y"
            chk_SwayCircular_0.IsChecked = .Romberg_SwayCircular.ToUpper = "N"
            txt_SwayCircular.Text = Share_Rpts.FmtNumber(.Romberg_SwayCircular_Dist, False)
            ' This estimate is formatted to a string first with "##", so zero becomes an empty
            ' string before it reaches FmtNumber's one-argument form.
            txt_30SecEstimate.Text = Share_Rpts.FmtNumber(.Romberg_Estimated30Secs.ToString("##"))
            txt_LegStandSwaying.Text = Share_Rpts.FmtNumber(.LegStand_SwayNo, False)
            txt_LegStandUsesArms.Text = Share_Rpts.FmtNumber(.LegStand_UseArmsNo, False)
            txt_LegStandHops.Text = Share_Rpts.FmtNumber(.LegStand_HopsNo, False)
            txt_LegStandFootDown.Text = Share_Rpts.FmtNumber(.LegStand_FootDownNo, False)
            chk_AtRisk_Attention_1.IsChecked = .AtRisk_Attn.ToUpper = "Y"
            chk_AtRisk_Attention_0.IsChecked = .AtRisk_Attn.ToUpper = "N"


            'PART E
            txt_FinalPulse.Text = .PulseFinal.ToString("###")
            ' The vital signs share the "###" format, so any zero reading is displayed as an empty
            ' box.
            txt_Respirations.Text = .Respirations.ToString("###")
            txt_BP_Systolic.Text = .BP_Systolic.ToString("###")
            txt_BP_Diastolic.Text = .BP_Diastolic.ToString("###")
            ' A temperature below 70, including an unset 0, shows as blank. Otherwise it keeps one
            ' decimal, so 98.6 shows "98.6".
            txt_Temperature.Text = If(.Temperature < 70, "", Share_Rpts.FmtNumber(.Temperature.ToString("###.#")))
            txt_TongueInspect.Text = .Clinical_TongueLip
            txt_NasalInspect.Text = .Clinical_Nasal
            txt_ClinicalNotes.Text = .Clinical_Notes

            chk_AtRisk_Clinical_1.IsChecked = .AtRisk_Clnc.ToUpper = "Y"
            chk_AtRisk_Clinical_0.IsChecked = .AtRisk_Clnc.ToUpper = "N"

            ' The overall impairment and medical-stability answers use the same Y/N pairing as the
            ' section at-risk answers.
            chk_AtRisk_1.IsChecked = .AtRisk_Imp.ToUpper = "Y"
            chk_AtRisk_0.IsChecked = .AtRisk_Imp.ToUpper = "N"
            chk_MedicallyStable_1.IsChecked = .MedStable.ToUpper = "Y"
            chk_MedicallyStable_0.IsChecked = .MedStable.ToUpper = "N"

            ' The interpretation box is always overwritten with this fixed text, whatever the
            ' record holds, so any edits a user makes to it are lost each time the form is
            ' refilled.
            txt_Interpretation.Text = "The student’s impairment and/or risk status is based on the totality of the nurse’s assessment of the student’s mental, psychological and/or physical status.  A student is considered 'Impaired/At Risk' if:" & vbCrLf &
                "•" & vbTab & "the student’s safety and well-being is currently or at risk of being compromised, and/or" & vbCrLf &
                "•" & vbTab & "the safety and well-being of others in the school community is currently or at risk of being compromised because of the student’s status." & vbCrLf

        End With

    End Sub


#End Region
End Class
