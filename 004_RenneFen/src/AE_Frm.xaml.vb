' Keeps an impaired-assessment record in step with the form's checkboxes, and switches the form
' between editable and read-only. reg_Checked takes a checkbox and its new state and picks a case
' by the control's Name. It then writes into cur_impAss_Rec one of three things: a single choice
' string, a bracketed tag list, or a Boolean. It also clears sibling boxes so each group behaves
' as required, and marks the form modified through lclmodified. Set_Access reads lclCanEdit once
' and applies it to the listed inputs. Option Compare Text makes the Select Case on control names
' case-insensitive, but String.Replace on the tag lists stays ordinal and case-sensitive.
Option Compare Text
Imports System.Printing
Imports System.Windows
Imports System.Windows.Annotations.Storage
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Markup
Imports NAV4_DBAcc
Imports NAV4_RichTextEditor
Imports System.Windows.Xps.Packaging

Partial Public Class ImpairAssess
    Inherits Window


    '******************************************************************************************************
    ' Impaired Assessment Form
    '******************************************************************************************************
    Private Sub reg_Checked(ByRef cntrl As CheckBox, bool As Boolean)

        ' Every branch writes to cur_impAss_Rec, so that record must exist before any checkbox
        ' change is routed here. The string fields touched by Replace (BreathAssess,
        ' Eye_GeneralObs, MentEmoStatus, SpeechAssess) must not be Nothing, because calling
        ' Replace on Nothing throws a NullReferenceException.
        With cur_impAss_Rec

            ' Only cntrl.Name is read. A name that matches no case changes no field, but still
            ' falls through to setting lclmodified below.
            Select Case cntrl.Name

                ' Refused and Uncooperative act as a pair of radio-style boxes feeding one field.
                ' Checking one unchecks the other and stores its label. Unchecking either one
                ' blanks Unable2Assess, whichever label was stored.
                Case "chk_Assess_Refused"
                    ' Siblings are cleared before the new value is written. If clearing a sibling
                    ' runs a handler that blanks the field, the assignment that follows still
                    ' wins.
                    If bool Then
                        chk_Assess_UnCoop.IsChecked = False
                        .Unable2Assess = "Refused"
                    Else
                        .Unable2Assess = ""
                    End If
                ' Mirror of the Refused case: this stores "Uncooperative" and unchecks Refused.
                Case "chk_Assess_UnCoop"
                    If bool Then
                        chk_Assess_Refused.IsChecked = False
                        .Unable2Assess = "Uncooperative"
                    Else
                        .Unable2Assess = ""
                    End If

                ' The three arrival boxes form a single-choice group for Came2School. Checking one
                ' clears the other two and stores its text. Unchecking any of them empties the
                ' field, so the field is "" when no box in the group is checked.
                Case "chk_Arrived_0"
                    If bool Then
                        chk_Arrived_1.IsChecked = False
                        chk_Arrived_2.IsChecked = False
                        .Came2School = "Drove self"
                    Else
                        .Came2School = ""
                    End If

                ' Same single-choice rule as chk_Arrived_0: clears boxes 0 and 2, stores "With
                ' someone else".
                Case "chk_Arrived_1"
                    If bool Then
                        chk_Arrived_0.IsChecked = False
                        chk_Arrived_2.IsChecked = False
                        .Came2School = "With someone else"
                    Else
                        .Came2School = ""
                    End If

                ' Same single-choice rule: clears boxes 0 and 1, stores "Came on bus".
                Case "chk_Arrived_2"
                    If bool Then
                        chk_Arrived_0.IsChecked = False
                        chk_Arrived_1.IsChecked = False
                        .Came2School = "Came on bus"
                    Else
                        .Came2School = ""
                    End If

                ' The odour boxes build BreathAssess as a tag list of bracketed labels. Any change
                ' to an odour box unchecks None first, whether the box is being checked or
                ' cleared, so None never stays checked next to a real odour.
                Case "chk_Breath_0"       'Chemical
                    chk_Breath_5.IsChecked = False
                    ' Removing the tag before adding it back keeps each tag at most once, even if
                    ' the same box reports checked twice. For example, with BreathAssess =
                    ' "[Sweet]", checking Chemical gives "[Chemical][Sweet]", and unchecking Sweet
                    ' afterwards leaves "[Chemical]".
                    .BreathAssess = .BreathAssess.Replace("[Chemical]", "")
                    If bool Then
                        ' New tags are prepended, so the most recently checked label comes first
                        ' in the stored string.
                        .BreathAssess = "[Chemical]" & .BreathAssess
                    End If

                ' Same tag-list rule as Chemical, using the "[ETOH-like]" tag.
                Case "chk_Breath_1"       'ETOH-like
                    chk_Breath_5.IsChecked = False
                    .BreathAssess = .BreathAssess.Replace("[ETOH-like]", "")
                    If bool Then
                        .BreathAssess = "[ETOH-like]" & .BreathAssess
                    End If

                Case "chk_Breath_2"       'Marijuana-like
                    chk_Breath_5.IsChecked = False
                    .BreathAssess = .BreathAssess.Replace("[Marijuana-like]", "")
                    If bool Then
                        .BreathAssess = "[Marijuana-like]" & .BreathAssess
                    End If

                Case "chk_Breath_3"       'Rancid
                    chk_Breath_5.IsChecked = False
                    .BreathAssess = .BreathAssess.Replace("[Rancid]", "")
                    If bool Then
                        .BreathAssess = "[Rancid]" & .BreathAssess
                    End If

                Case "chk_Breath_4"       'Sweet
                    chk_Breath_5.IsChecked = False
                    .BreathAssess = .BreathAssess.Replace("[Sweet]", "")
                    If bool Then
                        .BreathAssess = "[Sweet]" & .BreathAssess
                    End If

                ' None is exclusive: checking it clears all five odour boxes, forces itself
                ' checked, and puts a single "[None]" at the front of BreathAssess. Clearing it
                ' only removes "[None]".
                Case "chk_Breath_5"       'NONE
                    ' "[None]" is stripped whether None is being checked or cleared. This means a
                    ' repeated check never leaves two copies.
                    .BreathAssess = .BreathAssess.Replace("[None]", "")
                    If bool Then
                        chk_Breath_0.IsChecked = False
                        chk_Breath_1.IsChecked = False
                        chk_Breath_2.IsChecked = False
                        chk_Breath_3.IsChecked = False
                        chk_Breath_4.IsChecked = False
                        ' Unchecking the odour boxes just above may run their own cases, and each
                        ' of those sets chk_Breath_5 to False. Forcing it back to True afterwards
                        ' keeps None checked at the end of this branch.
                        chk_Breath_5.IsChecked = True
                        .BreathAssess = "[None]" & .BreathAssess
                    End If

                ' Normal and Redness are a two-way single choice for Eye_Conjunctiva. Checking one
                ' clears the other, and unchecking either one leaves the field empty.
                Case "chk_Eye_Conjunctiva_0"
                    If bool Then
                        chk_Eye_Conjunctiva_1.IsChecked = False
                        .Eye_Conjunctiva = "Normal"
                    Else
                        .Eye_Conjunctiva = ""
                    End If

                Case "chk_Eye_Conjunctiva_1"
                    If bool Then
                        chk_Eye_Conjunctiva_0.IsChecked = False
                        .Eye_Conjunctiva = "Redness"
                    Else
                        .Eye_Conjunctiva = ""
                    End If

                ' Eye_GeneralObs is a tag list in which Normal excludes the other two. Checking
                ' Normal clears Bloodshot and Watery. Unlike the None boxes, it does not force
                ' itself back on afterwards.
                Case "chk_Eye_GeneralObs_0"            'Normal
                    ' The tag is removed first in every case, so unchecking simply drops it, and
                    ' re-checking cannot duplicate it.
                    .Eye_GeneralObs = .Eye_GeneralObs.Replace("[Normal]", "")
                    If bool Then
                        chk_Eye_GeneralObs_1.IsChecked = False
                        chk_Eye_GeneralObs_2.IsChecked = False
                        .Eye_GeneralObs = "[Normal]" & .Eye_GeneralObs
                    End If

                ' Bloodshot and Watery can both be set together, giving for example
                ' "[Watery][Bloodshot]". Checking either one unchecks Normal, but clearing either
                ' one touches no other box.
                Case "chk_Eye_GeneralObs_1"            'Bloodshot
                    .Eye_GeneralObs = .Eye_GeneralObs.Replace("[Bloodshot]", "")
                    If bool Then
                        chk_Eye_GeneralObs_0.IsChecked = False
                        .Eye_GeneralObs = "[Bloodshot]" & .Eye_GeneralObs
                    End If

                ' Same as Bloodshot, using the "[Watery]" tag.
                Case "chk_Eye_GeneralObs_2"            'Watery
                    .Eye_GeneralObs = .Eye_GeneralObs.Replace("[Watery]", "")
                    If bool Then
                        chk_Eye_GeneralObs_0.IsChecked = False
                        .Eye_GeneralObs = "[Watery]" & .Eye_GeneralObs
                    End If


                ' The three pupil-reaction boxes are a single-choice group for
                ' EyePS_Reaction2Light. Checking one clears the other two, and unchecking any of
                ' them blanks the field.
                Case "chk_Eye_React2Light_0"
                    If bool Then
                        chk_Eye_React2Light_1.IsChecked = False
                        chk_Eye_React2Light_2.IsChecked = False
                        .EyePS_Reaction2Light = "Little/None"
                    Else
                        .EyePS_Reaction2Light = ""
                    End If
                ' Stores "Slow" and clears boxes 0 and 2.
                Case "chk_Eye_React2Light_1"
                    If bool Then
                        chk_Eye_React2Light_0.IsChecked = False
                        chk_Eye_React2Light_2.IsChecked = False
                        .EyePS_Reaction2Light = "Slow"
                    Else
                        .EyePS_Reaction2Light = ""
                    End If
                ' Stores "Normal" and clears boxes 0 and 1.
                Case "chk_Eye_React2Light_2"
                    If bool Then
                        chk_Eye_React2Light_0.IsChecked = False
                        chk_Eye_React2Light_1.IsChecked = False
                        .EyePS_Reaction2Light = "Normal"
                    Else
                        .EyePS_Reaction2Light = ""
                    End If

                ' The two "denies" boxes map straight onto Boolean fields. They have no text and
                ' no siblings.
                Case "chk_IllnessInjuryDenies"
                    .MedConditionDenies = bool

                Case "chk_MedicationsDenies"
                    .MedicationsDenies = bool

                ' The mental/emotional boxes all append to one MentEmoStatus tag list with no
                ' exclusivity, so any combination can be stored. Each case only removes or
                ' prepends its own bracketed label.
                Case "chk_MentalEmotional_00"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Alert]", "")
                    If bool Then
                        .MentEmoStatus = "[Alert]" & .MentEmoStatus
                    End If

                Case "chk_MentalEmotional_01"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Anxious]", "")
                    If bool Then
                        .MentEmoStatus = "[Anxious]" & .MentEmoStatus
                    End If

                Case "chk_MentalEmotional_02"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Confused]", "")
                    If bool Then
                        .MentEmoStatus = "[Confused]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_03"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Dazed]", "")
                    If bool Then
                        .MentEmoStatus = "[Dazed]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_04"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Depressed]", "")
                    If bool Then
                        .MentEmoStatus = "[Depressed]" & .MentEmoStatus
                    End If
                ' Multi-word labels such as "[Distant look]" are matched exactly. Because Replace
                ' is case-sensitive, the stored text must keep this spelling for unchecking to
                ' remove it.
                Case "chk_MentalEmotional_10"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Distant look]", "")
                    If bool Then
                        .MentEmoStatus = "[Distant look]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_11"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Distorted time]", "")
                    If bool Then
                        .MentEmoStatus = "[Distorted time]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_12"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Drowsy]", "")
                    If bool Then
                        .MentEmoStatus = "[Drowsy]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_13"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Euphoric]", "")
                    If bool Then
                        .MentEmoStatus = "[Euphoric]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_14"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Excited]", "")
                    If bool Then
                        .MentEmoStatus = "[Excited]" & .MentEmoStatus
                    End If


                ' Same remove-then-prepend pattern continues through the remaining
                ' mental/emotional labels.
                Case "chk_MentalEmotional_20"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Hallucinating]", "")
                    If bool Then
                        .MentEmoStatus = "[Hallucinating]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_21"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Jittery]", "")
                    If bool Then
                        .MentEmoStatus = "[Jittery]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_22"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Lethargic]", "")
                    If bool Then
                        .MentEmoStatus = "[Lethargic]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_23"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Oriented X3]", "")
                    If bool Then
                        .MentEmoStatus = "[Oriented X3]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_24"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Paranoid]", "")
                    If bool Then
                        .MentEmoStatus = "[Paranoid]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_30"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Poor hygiene]", "")
                    If bool Then
                        .MentEmoStatus = "[Poor hygiene]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_31"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Relaxed]", "")
                    If bool Then
                        .MentEmoStatus = "[Relaxed]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_32"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Scared]", "")
                    If bool Then
                        .MentEmoStatus = "[Scared]" & .MentEmoStatus
                    End If
                Case "chk_MentalEmotional_33"
                    .MentEmoStatus = .MentEmoStatus.Replace("[Sleepy]", "")
                    If bool Then
                        .MentEmoStatus = "[Sleepy]" & .MentEmoStatus
                    End If


                ' SpeechAssess follows the same scheme as BreathAssess. Any change to a
                ' speech-quality box unchecks None (chk_Speech_4), and the box's own bracketed tag
                ' is added or removed.
                Case "chk_Speech_0"       'Rapid
                    chk_Speech_4.IsChecked = False
                    .SpeechAssess = .SpeechAssess.Replace("[Rapid]", "")
                    If bool Then
                        .SpeechAssess = "[Rapid]" & .SpeechAssess
                    End If
                Case "chk_Speech_1"       'Raspy
                    chk_Speech_4.IsChecked = False
                    .SpeechAssess = .SpeechAssess.Replace("[Raspy]", "")
                    If bool Then
                        .SpeechAssess = "[Raspy]" & .SpeechAssess
                    End If
                ' The "[Slow]" tag here lives in SpeechAssess. It is separate from the "Slow"
                ' pupil-reaction value, which goes to another field.
                Case "chk_Speech_2"       'Slow
                    chk_Speech_4.IsChecked = False
                    .SpeechAssess = .SpeechAssess.Replace("[Slow]", "")
                    If bool Then
                        .SpeechAssess = "[Slow]" & .SpeechAssess
                    End If
                Case "chk_Speech_3"       'Slurred
                    chk_Speech_4.IsChecked = False
                    .SpeechAssess = .SpeechAssess.Replace("[Slurred]", "")
                    If bool Then
                        .SpeechAssess = "[Slurred]" & .SpeechAssess
                    End If
                ' Checking None clears the four quality boxes, forces itself checked, and leaves
                ' one "[None]" at the front of SpeechAssess. Clearing it only removes "[None]".
                Case "chk_Speech_4"       'NONE
                    ' Stripping "[None]" first keeps at most one copy, whether None is being
                    ' checked or cleared.
                    .SpeechAssess = .SpeechAssess.Replace("[None]", "")
                    If bool Then
                        chk_Speech_0.IsChecked = False
                        chk_Speech_1.IsChecked = False
                        chk_Speech_2.IsChecked = False
                        chk_Speech_3.IsChecked = False
                        ' Clearing boxes 0–3 may run their cases, which set chk_Speech_4 to False.
                        ' Re-setting it to True restores None before the tag is prepended.
                        chk_Speech_4.IsChecked = True
                        .SpeechAssess = "[None]" & .SpeechAssess
                    End If

            End Select

        End With
        ' Set after every call, including unchecks and names with no matching case. Any checkbox
        ' event routed here therefore marks the assessment as changed.
        lclmodified = True

    End Sub

    ''' <summary>
    ''' Applies the current lclCanEdit value to the form's inputs. Changing lclCanEdit has no
    ''' visible effect until this runs again.
    ''' </summary>
    Private Sub Set_Access()

        ' Brackets are needed because ReadOnly is a Visual Basic keyword. Text boxes take the
        ' inverted flag through IsReadOnly, while checkboxes take lclCanEdit directly through
        ' IsEnabled.
        Dim [readOnly] As Boolean = Not lclCanEdit
        With cur_impAss_Rec
            ' Text boxes are made read-only rather than disabled, so their content can still be
            ' selected and scrolled when editing is off.
            txt_ReferReason.IsReadOnly = [readOnly]
            txt_ReferBy.IsReadOnly = [readOnly]
            txt_Witnesses.IsReadOnly = [readOnly]
            txt_AdminPresent.IsReadOnly = [readOnly]
            txt_AssessLocation.IsReadOnly = [readOnly]

            ' Checkboxes have no read-only mode in WPF, so they are disabled instead. This also
            ' stops them raising changes that would reach reg_Checked.
            chk_Assess_Refused.IsEnabled = lclCanEdit
            chk_Assess_UnCoop.IsEnabled = lclCanEdit
            chk_Arrived_0.IsEnabled = lclCanEdit
            chk_Arrived_1.IsEnabled = lclCanEdit
            chk_Arrived_2.IsEnabled = lclCanEdit
            ' Yes/no pairs such as this one are named _1 and _0. Both halves of each pair are
            ' toggled together, so neither half can be left editable alone.
            chk_InitQuestion_1.IsEnabled = lclCanEdit
            chk_InitQuestion_0.IsEnabled = lclCanEdit

            txt_IllnessInjury.IsReadOnly = [readOnly]
            chk_IllnessInjuryDenies.IsEnabled = lclCanEdit

            txt_Medications.IsReadOnly = [readOnly]
            txt_MedicationsTime.IsReadOnly = [readOnly]
            chk_MedicationsDenies.IsEnabled = lclCanEdit

            txt_TimeAteLast.IsReadOnly = [readOnly]
            txt_AteWhat.IsReadOnly = [readOnly]
            txt_TimeSleptLast.IsReadOnly = [readOnly]
            txt_SleptHours.IsReadOnly = [readOnly]

            ' Every mental/emotional tag box is listed here. A box added to reg_Checked's
            ' MentEmoStatus cases also needs a line here to follow the edit setting.
            chk_MentalEmotional_00.IsEnabled = lclCanEdit
            chk_MentalEmotional_01.IsEnabled = lclCanEdit
            chk_MentalEmotional_02.IsEnabled = lclCanEdit
            chk_MentalEmotional_03.IsEnabled = lclCanEdit
            chk_MentalEmotional_04.IsEnabled = lclCanEdit
            chk_MentalEmotional_10.IsEnabled = lclCanEdit
            chk_MentalEmotional_11.IsEnabled = lclCanEdit
            chk_MentalEmotional_12.IsEnabled = lclCanEdit
            chk_MentalEmotional_13.IsEnabled = lclCanEdit
            chk_MentalEmotional_14.IsEnabled = lclCanEdit
            chk_MentalEmotional_20.IsEnabled = lclCanEdit
            chk_MentalEmotional_21.IsEnabled = lclCanEdit
            chk_MentalEmotional_22.IsEnabled = lclCanEdit
            chk_MentalEmotional_23.IsEnabled = lclCanEdit
            chk_MentalEmotional_24.IsEnabled = lclCanEdit
            chk_MentalEmotional_30.IsEnabled = lclCanEdit
            chk_MentalEmotional_31.IsEnabled = lclCanEdit
            chk_MentalEmotional_32.IsEnabled = lclCanEdit
            chk_MentalEmotional_33.IsEnabled = lclCanEdit
            txt_MentalEmotional_Other.IsReadOnly = [readOnly]

            ' Includes the exclusive None box chk_Speech_4, so none of the speech group can be
            ' changed while editing is off.
            chk_Speech_0.IsEnabled = lclCanEdit
            chk_Speech_1.IsEnabled = lclCanEdit
            chk_Speech_2.IsEnabled = lclCanEdit
            chk_Speech_3.IsEnabled = lclCanEdit
            chk_Speech_4.IsEnabled = lclCanEdit
            txt_SpeechOther.IsReadOnly = [readOnly]

            ' Includes the exclusive None box chk_Breath_5 along with the five odour boxes.
            chk_Breath_0.IsEnabled = lclCanEdit
            chk_Breath_1.IsEnabled = lclCanEdit
            chk_Breath_2.IsEnabled = lclCanEdit
            chk_Breath_3.IsEnabled = lclCanEdit
            chk_Breath_4.IsEnabled = lclCanEdit
            chk_Breath_5.IsEnabled = lclCanEdit
            txt_BreathOther.IsReadOnly = [readOnly]

            txt_InitialPulse.IsReadOnly = [readOnly]

            txt_OtherComments_Prelim.IsReadOnly = [readOnly]

            chk_AtRisk_General_1.IsEnabled = lclCanEdit
            chk_AtRisk_General_0.IsEnabled = lclCanEdit

            chk_Eye_Contacts_1.IsEnabled = lclCanEdit
            chk_Eye_Contacts_0.IsEnabled = lclCanEdit
            chk_Eye_Tracking_1.IsEnabled = lclCanEdit
            chk_Eye_Tracking_0.IsEnabled = lclCanEdit
            chk_Eye_PupilSize_1.IsEnabled = lclCanEdit
            chk_Eye_PupilSize_0.IsEnabled = lclCanEdit
            chk_Eye_Nystagmus_1.IsEnabled = lclCanEdit
            chk_Eye_Nystagmus_0.IsEnabled = lclCanEdit
            chk_Eye_Conjunctiva_0.IsEnabled = lclCanEdit
            chk_Eye_Conjunctiva_1.IsEnabled = lclCanEdit
            chk_Eye_GeneralObs_0.IsEnabled = lclCanEdit
            chk_Eye_GeneralObs_1.IsEnabled = lclCanEdit
            chk_Eye_GeneralObs_2.IsEnabled = lclCanEdit
            txt_Eye_GeneralObs.IsReadOnly = [readOnly]

            ' Each nystagmus and pursuit test has separate _P_ and _NP_ pairs, each with _0 and _1
            ' boxes. All eight boxes per test row are enabled or disabled together.
            chk_Eye_SmoothPursuit_P_0.IsEnabled = lclCanEdit
            chk_Eye_SmoothPursuit_P_1.IsEnabled = lclCanEdit
            chk_Eye_SmoothPursuit_NP_0.IsEnabled = lclCanEdit
            chk_Eye_SmoothPursuit_NP_1.IsEnabled = lclCanEdit
            chk_Eye_DistinctNyst_P_0.IsEnabled = lclCanEdit
            chk_Eye_DistinctNyst_P_1.IsEnabled = lclCanEdit
            chk_Eye_DistinctNyst_NP_0.IsEnabled = lclCanEdit
            chk_Eye_DistinctNyst_NP_1.IsEnabled = lclCanEdit
            chk_Eye_OnsetNyst_P_0.IsEnabled = lclCanEdit
            chk_Eye_OnsetNyst_P_1.IsEnabled = lclCanEdit
            chk_Eye_OnsetNyst_NP_0.IsEnabled = lclCanEdit
            chk_Eye_OnsetNyst_NP_1.IsEnabled = lclCanEdit
            chk_Eye_VerticalNyst_1.IsEnabled = lclCanEdit
            chk_Eye_VerticalNyst_0.IsEnabled = lclCanEdit
            chk_Eye_LackConvergence_1.IsEnabled = lclCanEdit
            chk_Eye_LackConvergence_0.IsEnabled = lclCanEdit

            ' Pupil-size entries for left and right eyes under three lighting conditions are
            ' free-text boxes, so they follow the read-only flag.
            txt_Eye_RoomLight_L.IsReadOnly = [readOnly]
            txt_Eye_RoomLight_R.IsReadOnly = [readOnly]
            txt_Eye_Darkness_L.IsReadOnly = [readOnly]
            txt_Eye_Darkness_R.IsReadOnly = [readOnly]
            txt_Eye_DirectLight_L.IsReadOnly = [readOnly]
            txt_Eye_DirectLight_R.IsReadOnly = [readOnly]
            chk_Eye_React2Light_0.IsEnabled = lclCanEdit
            chk_Eye_React2Light_1.IsEnabled = lclCanEdit
            chk_Eye_React2Light_2.IsEnabled = lclCanEdit
            chk_Eye_ReboundDilation_1.IsEnabled = lclCanEdit
            chk_Eye_ReboundDilation_0.IsEnabled = lclCanEdit

            chk_AtRisk_Eye_1.IsEnabled = lclCanEdit
            chk_AtRisk_Eye_0.IsEnabled = lclCanEdit

            chk_EyelidTremors_1.IsEnabled = lclCanEdit
            chk_EyelidTremors_0.IsEnabled = lclCanEdit

            chk_BodyTremors_1.IsEnabled = lclCanEdit
            chk_BodyTremors_0.IsEnabled = lclCanEdit
            chk_SwaySide2Side_1.IsEnabled = lclCanEdit
            chk_SwaySide2Side_0.IsEnabled = lclCanEdit
            txt_SwaySide2Side.IsReadOnly = [readOnly]
            chk_SwayFront2Back_1.IsEnabled = lclCanEdit
            chk_SwayFront2Back_0.IsEnabled = lclCanEdit
            txt_SwayFront2Back.IsReadOnly = [readOnly]
            chk_SwayCircular_1.IsEnabled = lclCanEdit
            chk_SwayCircular_0.IsEnabled = lclCanEdit
            txt_SwayCircular.IsReadOnly = [readOnly]
            txt_30SecEstimate.IsReadOnly = [readOnly]
            txt_LegStandSwaying.IsReadOnly = [readOnly]
            txt_LegStandUsesArms.IsReadOnly = [readOnly]
            txt_LegStandHops.IsReadOnly = [readOnly]
            txt_LegStandFootDown.IsReadOnly = [readOnly]

            chk_AtRisk_Attention_1.IsEnabled = lclCanEdit
            chk_AtRisk_Attention_0.IsEnabled = lclCanEdit

            ' Vital signs and inspection notes are all plain text boxes here. No range or format
            ' is enforced by this method.
            txt_FinalPulse.IsReadOnly = [readOnly]
            txt_Respirations.IsReadOnly = [readOnly]
            txt_BP_Systolic.IsReadOnly = [readOnly]
            txt_BP_Diastolic.IsReadOnly = [readOnly]
            txt_Temperature.IsReadOnly = [readOnly]
            txt_TongueInspect.IsReadOnly = [readOnly]
            txt_NasalInspect.IsReadOnly = [readOnly]
            txt_ClinicalNotes.IsReadOnly = [readOnly]

            chk_AtRisk_Clinical_1.IsEnabled = lclCanEdit
            chk_AtRisk_Clinical_0.IsEnabled = lclCanEdit

            ' The overall at-risk pair and the medically-stable pair are the last controls
            ' switched. Adding a control to the form means adding a line here, or it stays
            ' editable regardless of lclCanEdit.
            chk_AtRisk_1.IsEnabled = lclCanEdit
            chk_AtRisk_0.IsEnabled = lclCanEdit

            chk_MedicallyStable_1.IsEnabled = lclCanEdit
            chk_MedicallyStable_0.IsEnabled = lclCanEdit
        End With

    End Sub

End Class
