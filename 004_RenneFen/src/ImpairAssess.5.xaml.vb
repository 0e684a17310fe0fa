' Keeps the current impairment assessment record, cur_impAss_Rec, in step with the form's eye-exam
' check boxes and free-text boxes. Set_PNP handles a pair of check boxes that acts as a two-way
' choice for one field. Set_PNP_LR handles left and right pairs that share one coded field.
' Set_Text copies a named text box into its field. Each writes the record only when the value
' really changes and then raises the form-wide lclmodified flag, which none of them ever clears.
' Option Compare Text makes the =, <> and Select Case string tests here ignore case, so Set_Text
' uses StrComp with CompareMethod.Binary where case must count.
Option Compare Text
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives   'needed to recognize togglebutton

Partial Public Class ImpairAssess
    Inherits System.Windows.Window

#Region " Text Box & Combo Box Events "

    ''' <summary>
    ''' Called with the Name of a check box such as chk_Eye_VerticalNyst_0. The text before the last
    ''' underscore picks the record field, and the single character after it says which box of the
    ''' pair fired. Box _0 stands for N and box _1 for P, and the stored value is N, P, or empty
    ''' when neither box is ticked.
    ''' </summary>
    Private Sub Set_PNP(cntrlNam As String)
        'parses nam to find field and index within nyst text

        Dim categ As String
        Dim vInx As String
        Dim tInx As Integer
        Dim lclMod As Boolean = False

        ' Shared across calls, this flag makes any nested call exit at once. Unticking the partner
        ' box below may re-enter this method if that box's handler calls back here, and the guard
        ' stops a second run in the middle of an update. Finally always clears it, even after an
        ' early Exit Sub.
        Static inswitch As Boolean = False
        If inswitch Then Exit Sub
        Try
            inswitch = True
            ' LastIndexOf returns -1 when the name has no underscore, and then nothing is changed.
            tInx = cntrlNam.LastIndexOf("_"c)
            If tInx = -1 Then
                Exit Sub
            Else
                ' The appended space keeps Substring from throwing when the underscore is the last
                ' character. vInx is then a space, which the pair logic below treats like box 0.
                vInx = (cntrlNam & " ").Substring(tInx + 1, 1)
                categ = cntrlNam.Substring(0, tInx)
            End If

            ' Under Option Compare Text, a control name that differs only in letter case still
            ' matches these cases.
            Select Case categ
                Case "chk_Eye_VerticalNyst"
                    ' IsChecked is Nullable(Of Boolean). Comparing it with False yields Nothing
                    ' for an indeterminate box, which If treats as false, so this branch runs only
                    ' when box 0 is really ticked.
                    If chk_Eye_VerticalNyst_0.IsChecked <> False Then
                        If chk_Eye_VerticalNyst_1.IsChecked Then
                            ' Both boxes are ticked, so the one just clicked wins and its partner
                            ' is unticked. Example: box 0 holds N and the user ticks box 1; vInx
                            ' is 1, box 0 is cleared and the field becomes P.
                            If vInx = "1" Then
                                chk_Eye_VerticalNyst_0.IsChecked = False
                                categ = "P"
                            Else
                                chk_Eye_VerticalNyst_1.IsChecked = False
                                categ = "N"
                            End If
                            ' categ is already decided, so the read-back of the boxes below is
                            ' skipped.
                            GoTo convert_vert_sel
                        End If
                    End If

                    ' With at most one box ticked, its state maps straight to N, P or the empty
                    ' string.
                    If chk_Eye_VerticalNyst_0.IsChecked Then
                        categ = "N"
                    ElseIf chk_Eye_VerticalNyst_1.IsChecked Then
                        categ = "P"
                    Else
                        categ = ""
                    End If
convert_vert_sel:
                    ' Writing only on a real change keeps lclMod false when the same answer is
                    ' re-ticked. This compare also ignores case.
                    If cur_impAss_Rec.Nyst_Vertical <> categ Then
                        cur_impAss_Rec.Nyst_Vertical = categ
                        lclMod = True
                    End If

                ' Same pair logic as the vertical case, stored in Nyst_Convergence.
                Case "chk_Eye_LackConvergence"
                    If chk_Eye_LackConvergence_0.IsChecked <> False Then
                        If chk_Eye_LackConvergence_1.IsChecked Then
                            If vInx = "1" Then
                                chk_Eye_LackConvergence_0.IsChecked = False
                                categ = "P"
                            Else
                                chk_Eye_LackConvergence_1.IsChecked = False
                                categ = "N"
                            End If
                            GoTo convert_conv_sel
                        End If
                    End If

                    If chk_Eye_LackConvergence_0.IsChecked Then
                        categ = "N"
                    ElseIf chk_Eye_LackConvergence_1.IsChecked Then
                        categ = "P"
                    Else
                        categ = ""
                    End If
convert_conv_sel:
                    If cur_impAss_Rec.Nyst_Convergence <> categ Then
                        cur_impAss_Rec.Nyst_Convergence = categ
                        lclMod = True
                    End If

                ' Same pair logic again, stored in EyePS_ReboundDilation.
                Case "chk_Eye_ReboundDilation"
                    If chk_Eye_ReboundDilation_0.IsChecked <> False Then
                        If chk_Eye_ReboundDilation_1.IsChecked Then
                            If vInx = "1" Then
                                chk_Eye_ReboundDilation_0.IsChecked = False
                                categ = "P"
                            Else
                                chk_Eye_ReboundDilation_1.IsChecked = False
                                categ = "N"
                            End If
                            GoTo convert_rebd_sel
                        End If
                    End If

                    If chk_Eye_ReboundDilation_0.IsChecked Then
                        categ = "N"
                    ElseIf chk_Eye_ReboundDilation_1.IsChecked Then
                        categ = "P"
                    Else
                        categ = ""
                    End If
convert_rebd_sel:
                    If cur_impAss_Rec.EyePS_ReboundDilation <> categ Then
                        cur_impAss_Rec.EyePS_ReboundDilation = categ
                        lclMod = True
                    End If

            End Select

            ' lclmodified is only ever raised here, never reset, so an earlier change stays
            ' flagged.
            If lclMod Then lclmodified = True

        Catch ex As Exception
        Finally
            ' The empty Catch discards any exception before lclmodified is touched. This Finally
            ' then frees the guard for the next click.
            inswitch = False
        End Try
    End Sub

    ''' <summary>
    ''' Handles a left/right pair of P and NP boxes whose state lives in one string field. A name
    ''' such as chk_Eye_DistinctNyst_NP_1 splits at its last two underscores into the field prefix,
    ''' the box kind (P or NP) and the side, 0 for left and 1 for right. Each side contributes one
    ''' code, LP or LN for left and RP or RN for right, and a side with no box ticked contributes
    ''' none.
    ''' </summary>
    Private Sub Set_PNP_LR(cntrlNam As String)
        'parses nam to find field and index within nyst text

        Dim cvalu As String
        Dim vInx As String
        Dim PN As String
        Dim tInx, xInx As Integer
        Dim lclMod As Boolean = False

        ' Same re-entry guard as in Set_PNP, but a separate static variable, so the two methods do
        ' not block each other.
        Static inswitch As Boolean = False
        If inswitch Then Exit Sub
        Try
            inswitch = True
            tInx = cntrlNam.LastIndexOf("_"c)
            If tInx = -1 Then
                Exit Sub
            Else
                vInx = (cntrlNam & " ").Substring(tInx + 1, 1)              'vert   inx
                cvalu = cntrlNam.Substring(0, tInx)
                xInx = cvalu.LastIndexOf("_"c)
                ' PN is P or NP; any value other than P is handled as NP further down.
                PN = (cvalu & " ").Substring(xInx + 1).Trim
                ' If the prefix has no second underscore, xInx is -1 and this Substring throws.
                ' The Catch swallows it and nothing is stored.
                cvalu = cvalu.Substring(0, xInx)
            End If

            Select Case cvalu
                Case "chk_Eye_DistinctNyst"
                    ' A Nothing field would make Replace throw, which ends the call through the
                    ' Catch with no change.
                    cvalu = cur_impAss_Rec.Nyst_MaxDeviation
                    If vInx = "0" Then
                        ' Strips only the left-side code so the right-side one survives, then
                        ' appends the current left state. Example: stored LPRN, and the user ticks
                        ' NP_0 while P_0 is ticked; stripping gives RN, P_0 is cleared and LN is
                        ' appended, giving RNLN. The codes therefore have no fixed order.
                        ' String.Replace compares ordinally, so a lower-case code is not removed
                        ' despite Option Compare Text.
                        cvalu = cvalu.Replace("LP", "").Replace("LN", "")
                        If chk_Eye_DistinctNyst_P_0.IsChecked <> False Then
                            ' Both boxes on this side are ticked, so the one named by PN wins and
                            ' its partner is unticked.
                            If chk_Eye_DistinctNyst_NP_0.IsChecked Then
                                If PN = "P" Then
                                    chk_Eye_DistinctNyst_NP_0.IsChecked = False
                                    cvalu &= "LP"
                                Else
                                    chk_Eye_DistinctNyst_P_0.IsChecked = False
                                    cvalu &= "LN"
                                End If
                                GoTo conv_Dist_sel
                            End If
                        End If
                        ' If neither box is ticked, the side's code is left out entirely.
                        If chk_Eye_DistinctNyst_P_0.IsChecked Then
                            cvalu &= "LP"
                        ElseIf chk_Eye_DistinctNyst_NP_0.IsChecked Then
                            cvalu &= "LN"
                        End If
                    ElseIf vInx = "1" Then
                        ' The right side mirrors the left and works only on RP and RN.
                        cvalu = cvalu.Replace("RP", "").Replace("RN", "")
                        If chk_Eye_DistinctNyst_P_1.IsChecked <> False Then
                            If chk_Eye_DistinctNyst_NP_1.IsChecked Then
                                If PN = "P" Then
                                    chk_Eye_DistinctNyst_NP_1.IsChecked = False
                                    cvalu &= "RP"
                                Else
                                    chk_Eye_DistinctNyst_P_1.IsChecked = False
                                    cvalu &= "RN"
                                End If
                                GoTo conv_Dist_sel
                            End If
                        End If
                        If chk_Eye_DistinctNyst_P_1.IsChecked Then
                            cvalu &= "RP"
                        ElseIf chk_Eye_DistinctNyst_NP_1.IsChecked Then
                            cvalu &= "RN"
                        End If
                    Else
                        ' A side index other than 0 or 1 leaves the field unchanged, and Finally
                        ' still clears the guard.
                        Exit Sub
                    End If
conv_Dist_sel:
                    ' This compare ignores case under Option Compare Text, so a value that differs
                    ' only in letter case is not stored.
                    If cur_impAss_Rec.Nyst_MaxDeviation <> cvalu Then
                        cur_impAss_Rec.Nyst_MaxDeviation = cvalu
                        lclMod = True
                    End If

                ' Same left/right handling, stored in Nyst_OnsetOf.
                Case "chk_Eye_OnsetNyst"
                    cvalu = cur_impAss_Rec.Nyst_OnsetOf
                    If vInx = "0" Then
                        cvalu = cvalu.Replace("LP", "").Replace("LN", "")
                        If chk_Eye_OnsetNyst_P_0.IsChecked <> False Then
                            If chk_Eye_OnsetNyst_NP_0.IsChecked Then
                                If PN = "P" Then
                                    chk_Eye_OnsetNyst_NP_0.IsChecked = False
                                    cvalu &= "LP"
                                Else
                                    chk_Eye_OnsetNyst_P_0.IsChecked = False
                                    cvalu &= "LN"
                                End If
                                GoTo conv_Onset_sel
                            End If
                        End If
                        If chk_Eye_OnsetNyst_P_0.IsChecked Then
                            cvalu &= "LP"
                        ElseIf chk_Eye_OnsetNyst_NP_0.IsChecked Then
                            cvalu &= "LN"
                        End If
                    ElseIf vInx = "1" Then
                        cvalu = cvalu.Replace("RP", "").Replace("RN", "")
                        If chk_Eye_OnsetNyst_P_1.IsChecked <> False Then
                            If chk_Eye_OnsetNyst_NP_1.IsChecked Then
                                If PN = "P" Then
                                    chk_Eye_OnsetNyst_NP_1.IsChecked = False
                                    cvalu &= "RP"
                                Else
                                    chk_Eye_OnsetNyst_P_1.IsChecked = False
                                    cvalu &= "RN"
                                End If
                                GoTo conv_Onset_sel
                            End If
                        End If
                        If chk_Eye_OnsetNyst_P_1.IsChecked Then
                            cvalu &= "RP"
                        ElseIf chk_Eye_OnsetNyst_NP_1.IsChecked Then
                            cvalu &= "RN"
                        End If
                    Else
                        Exit Sub
                    End If
conv_Onset_sel:
                    If cur_impAss_Rec.Nyst_OnsetOf <> cvalu Then
                        cur_impAss_Rec.Nyst_OnsetOf = cvalu
                        lclMod = True
                    End If

                ' Same left/right handling, stored in Nyst_SmoothPursuit.
                Case "chk_Eye_SmoothPursuit"
                    cvalu = cur_impAss_Rec.Nyst_SmoothPursuit
                    If vInx = "0" Then
                        cvalu = cvalu.Replace("LP", "").Replace("LN", "")
                        If chk_Eye_SmoothPursuit_P_0.IsChecked <> False Then
                            If chk_Eye_SmoothPursuit_NP_0.IsChecked Then
                                If PN = "P" Then
                                    chk_Eye_SmoothPursuit_NP_0.IsChecked = False
                                    cvalu &= "LP"
                                Else
                                    chk_Eye_SmoothPursuit_P_0.IsChecked = False
                                    cvalu &= "LN"
                                End If
                                GoTo conv_Sprs_sel
                            End If
                        End If
                        If chk_Eye_SmoothPursuit_P_0.IsChecked Then
                            cvalu &= "LP"
                        ElseIf chk_Eye_SmoothPursuit_NP_0.IsChecked Then
                            cvalu &= "LN"
                        End If
                    ElseIf vInx = "1" Then
                        cvalu = cvalu.Replace("RP", "").Replace("RN", "")
                        If chk_Eye_SmoothPursuit_P_1.IsChecked <> False Then
                            If chk_Eye_SmoothPursuit_NP_1.IsChecked Then
                                If PN = "P" Then
                                    chk_Eye_SmoothPursuit_NP_1.IsChecked = False
                                    cvalu &= "RP"
                                Else
                                    chk_Eye_SmoothPursuit_P_1.IsChecked = False
                                    cvalu &= "RN"
                                End If
                                GoTo conv_Sprs_sel
                            End If
                        End If
                        If chk_Eye_SmoothPursuit_P_1.IsChecked Then
                            cvalu &= "RP"
                        ElseIf chk_Eye_SmoothPursuit_NP_1.IsChecked Then
                            cvalu &= "RN"
                        End If
                    Else
                        Exit Sub
                    End If
conv_Sprs_sel:
                    If cur_impAss_Rec.Nyst_SmoothPursuit <> cvalu Then
                        cur_impAss_Rec.Nyst_SmoothPursuit = cvalu
                        lclMod = True
                    End If

            End Select

            ' Raises the shared flag only; it is never cleared here.
            If lclMod Then lclmodified = True
        Catch ex As Exception
        Finally
            inswitch = False
        End Try
    End Sub

    ''' <summary>
    ''' Copies the trimmed text of the named box into its record field. StrComp with
    ''' CompareMethod.Binary overrides Option Compare Text, so an edit that changes only letter case
    ''' still counts. After a change, fld_val is read back from the record, so the box ends up
    ''' showing whatever the field holds. A name with no matching case changes nothing.
    ''' </summary>
    Private Sub Set_Text(ByVal cntrl As TextBox)
        Dim fld_val As String
        Dim ref_val As String
        Dim xInx As Integer
        Dim fld_lcl_modified As Boolean = False

        ' Because of the trim, a box edited only by adding outer spaces compares equal and is left
        ' as typed.
        fld_val = cntrl.Text.Trim

        Select Case cntrl.Name

            ' Plain fields store the trimmed text whenever it differs in any character, case
            ' included.
            Case "txt_AdminPresent"
                If StrComp(fld_val, cur_impAss_Rec.AdminPresent, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.AdminPresent = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.AdminPresent
                End If

            Case "txt_AssessLocation"
                If StrComp(fld_val, cur_impAss_Rec.AssessLocation, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.AssessLocation = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.AssessLocation
                End If

            Case "txt_AteWhat"
                If StrComp(fld_val, cur_impAss_Rec.LastMeal, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.LastMeal = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.LastMeal
                End If

            Case "txt_BreathOther"
                ' BreathAssess holds a head ending at its last ] followed by free text. This box
                ' edits only the text after that ], and the head is kept. Example: stored [A] old,
                ' the user types new; ref_val is old, the field becomes [A]new with no space
                ' added, and the box shows new. LastIndexOf would throw on a Nothing field, and
                ' there is no handler here.
                ref_val = cur_impAss_Rec.BreathAssess
                xInx = ref_val.LastIndexOf("]"c)
                If xInx > -1 Then
                    ref_val = (ref_val & " ").Substring(xInx + 1).Trim
                End If
                If StrComp(fld_val, ref_val, CompareMethod.Binary) <> 0 Then
                    ' With no ] present, the typed text replaces the whole field.
                    If xInx > -1 Then fld_val = cur_impAss_Rec.BreathAssess.Substring(0, xInx + 1) & fld_val
                    cur_impAss_Rec.BreathAssess = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.BreathAssess
                    ' Re-extracts the tail so the box again shows only the free text, not the
                    ' bracketed head.
                    xInx = fld_val.LastIndexOf("]"c)
                    If xInx > -1 Then
                        fld_val = (fld_val & " ").Substring(xInx + 1).Trim
                    End If
                End If

            Case "txt_ClinicalNotes"
                If StrComp(fld_val, cur_impAss_Rec.Clinical_Notes, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.Clinical_Notes = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.Clinical_Notes
                End If

            Case "txt_Eye_GeneralObs"
                If StrComp(fld_val, cur_impAss_Rec.Eye_OtherNotes, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.Eye_OtherNotes = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.Eye_OtherNotes
                End If

            Case "txt_IllnessInjury"
                If StrComp(fld_val, cur_impAss_Rec.MedCondition, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.MedCondition = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.MedCondition
                End If

            Case "txt_Medications"
                If StrComp(fld_val, cur_impAss_Rec.Medications, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.Medications = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.Medications
                End If

            Case "txt_MentalEmotional_Other"
                ' Same head-and-tail handling as txt_BreathOther, applied to MentEmoStatus.
                ref_val = cur_impAss_Rec.MentEmoStatus
                xInx = ref_val.LastIndexOf("]"c)
                If xInx > -1 Then
                    ref_val = (ref_val & " ").Substring(xInx + 1).Trim
                End If
                If StrComp(fld_val, ref_val, CompareMethod.Binary) <> 0 Then
                    If xInx > -1 Then fld_val = cur_impAss_Rec.MentEmoStatus.Substring(0, xInx + 1) & fld_val
                    cur_impAss_Rec.MentEmoStatus = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.MentEmoStatus
                    xInx = fld_val.LastIndexOf("]"c)
                    If xInx > -1 Then
                        fld_val = (fld_val & " ").Substring(xInx + 1).Trim
                    End If
                End If

            Case "txt_NasalInspect"
                If StrComp(fld_val, cur_impAss_Rec.Clinical_Nasal, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.Clinical_Nasal = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.Clinical_Nasal
                End If

            Case "txt_OtherComments_Prelim"
                If StrComp(fld_val, cur_impAss_Rec.GeneralNotes, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.GeneralNotes = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.GeneralNotes
                End If

            Case "txt_ReferBy"
                If StrComp(fld_val, cur_impAss_Rec.ReferBy, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.ReferBy = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.ReferBy
                End If

            Case "txt_ReferReason"
                If StrComp(fld_val, cur_impAss_Rec.ReferReason, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.ReferReason = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.ReferReason
                End If

            Case "txt_SpeechOther"
                ' Same head-and-tail handling as txt_BreathOther, applied to SpeechAssess.
                ref_val = cur_impAss_Rec.SpeechAssess
                xInx = ref_val.LastIndexOf("]"c)
                If xInx > -1 Then
                    ref_val = (ref_val & " ").Substring(xInx + 1).Trim
                End If
                If StrComp(fld_val, ref_val, CompareMethod.Binary) <> 0 Then
                    If xInx > -1 Then fld_val = cur_impAss_Rec.SpeechAssess.Substring(0, xInx + 1) & fld_val
                    cur_impAss_Rec.SpeechAssess = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.SpeechAssess
                    xInx = fld_val.LastIndexOf("]"c)
                    If xInx > -1 Then
                        fld_val = (fld_val & " ").Substring(xInx + 1).Trim
                    End If
                End If

            Case "txt_TongueInspect"
                If StrComp(fld_val, cur_impAss_Rec.Clinical_TongueLip, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.Clinical_TongueLip = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.Clinical_TongueLip
                End If

            Case "txt_Witnesses"
                If StrComp(fld_val, cur_impAss_Rec.Witnesses, CompareMethod.Binary) <> 0 Then
                    cur_impAss_Rec.Witnesses = fld_val
                    fld_lcl_modified = True
                    fld_val = cur_impAss_Rec.Witnesses
                End If

        End Select

        ' Writing the box back shows the trimmed, stored value. This happens only after a change,
        ' so an unchanged box keeps the user's spacing.
        If fld_lcl_modified Then
            lclmodified = True
            cntrl.Text = fld_val
        End If
    End Sub

#End Region

End Class
