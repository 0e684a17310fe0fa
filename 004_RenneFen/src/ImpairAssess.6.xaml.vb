Option Compare Text

Imports System.Data.SqlClient
Imports NAV4_DBAcc
Imports System.Windows.Threading
Imports System.Windows.Markup

Imports System.ComponentModel 'for dependency properties
Imports System.Collections.ObjectModel 'for observablecollections
Imports System.Globalization 'for cultureinfo
Imports System.Threading 'for thread sleep and such
Imports System.Windows.Controls.Primitives

Partial Public Class ImpairAssess
    Inherits System.Windows.Window


    ''' <summary>
    ''' Turns one yes/no pair of check boxes into a single answer on cur_impAss_Rec. The clicked
    ''' control's name picks the pair. The pair's ticked state gives "N" for box _0, "Y" for box _1,
    ''' or "" for neither. The record field is written only when that answer differs from what it
    ''' holds, and a change sets lclmodified, which Update_Rec later reads to decide whether to send
    ''' "Update" to the calling form.
    ''' </summary>
    Private Sub Set_YN(ByVal cntrlNam As String)
        ' Static keeps this flag per window between calls, so a nested call made while one is
        ' running returns at once. That covers a handler raised by clearing the other box below,
        ' if it calls back in.
        Static inside As Boolean
        Dim AnsVal As String
        Dim I As Integer
        ' AnsID is the single character after that underscore. Only "1" is tested, so any other
        ' character is treated like the _0 box when both boxes are ticked.
        Dim AnsID As String
        ' The re-entry check sits before the Try for a reason. Leaving from inside the Try would
        ' run Finally and clear inside while the outer call is still working, and the next nested
        ' call would then no longer be blocked.
        If inside Then Exit Sub
        ' DirtyFlag starts False on each call and turns True only when a record field receives a
        ' new answer.
        Dim DirtyFlag As Boolean = False
        Try
            ' inside is set as the first step within the Try, so every way out, including an
            ' exception from a control or record access, passes through Finally and releases it.
            inside = True

            ' Using the last underscore keeps multi-part group names such as chk_Eye_Contacts
            ' whole. A Nothing cntrlNam throws here, the exception is caught below, nothing is
            ' written, and inside is still released.
            I = cntrlNam.LastIndexOf("_"c) ' cntrlNam is always chk_Fld

            ' A name with no underscore is ignored. Exit Sub still runs Finally, so the guard is
            ' released.
            If I = -1 Then Exit Sub

            ' Names take the form group_N. The character after the last underscore tells which box
            ' was clicked, for example "chk_AtRisk_Attention_1" gives I = 20, group
            ' "chk_AtRisk_Attention" and AnsID "1". The appended space keeps Substring in range
            ' when the name ends in "_".
            AnsID = (cntrlNam & " ").Substring(I + 1, 1)
            ' AnsVal holds the group name only until Select Case picks the branch, and is then
            ' reused for the answer.
            AnsVal = cntrlNam.Substring(0, I)

            ' Option Compare Text at the top of the file makes these Case labels match without
            ' regard to letter case, so "CHK_ATRISK_1" picks the same branch as "chk_AtRisk_1". A
            ' group that matches no label changes nothing and leaves lclmodified alone.
            Select Case AnsVal
                ' Worked example: with chk_AtRisk_0 ticked, the user ticks chk_AtRisk_1. The name
                ' "chk_AtRisk_1" gives AnsID "1" and both boxes are ticked, so _0 is cleared and
                ' AnsVal becomes "Y". If the user then unticks _1, neither box is ticked and
                ' AnsVal becomes "".
                Case "chk_AtRisk"
                    ' Box _0 means No and _1 means Yes. If both are ticked, the box just clicked
                    ' wins and the other is cleared, so at most one stays ticked.
                    If chk_AtRisk_0.IsChecked AndAlso chk_AtRisk_1.IsChecked Then
                        ' Only the exact suffix "1" keeps box _1. A suffix of "0", or the space
                        ' added for a name ending in "_", clears box _1 and gives "N".
                        If AnsID = "1" Then
                            chk_AtRisk_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_AtRisk_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        ' With one box or no box ticked nothing needs correcting. The ticked box
                        ' alone decides the answer, whichever of the two controls raised the call,
                        ' and AnsID is not consulted.
                        If chk_AtRisk_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_AtRisk_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            ' An empty string records that the question has no answer, and it
                            ' replaces an earlier "Y" or "N" on the record.
                            AnsVal = ""
                        End If
                    End If
                    ' The record is written and marked dirty only when the answer differs, so
                    ' clicking the same answer again leaves lclmodified untouched.
                    If cur_impAss_Rec.AtRisk_Imp <> AnsVal Then cur_impAss_Rec.AtRisk_Imp = AnsVal : DirtyFlag = True
                ' The groups that follow repeat the chk_AtRisk pattern with their own pair of
                ' boxes and record field, each mapping _0 to "N" and _1 to "Y". Extra steps are
                ' noted where a group has them.
                Case "chk_AtRisk_Attention"
                    If chk_AtRisk_Attention_0.IsChecked AndAlso chk_AtRisk_Attention_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_AtRisk_Attention_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_AtRisk_Attention_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_AtRisk_Attention_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_AtRisk_Attention_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    ' In a single-line If, every statement after the colon belongs to the Then
                    ' part, so the field write and DirtyFlag = True happen together or not at all.
                    ' Under Option Compare Text this <> also ignores case, so a stored "y" counts
                    ' as equal to "Y" and is neither rewritten nor marked dirty.
                    If cur_impAss_Rec.AtRisk_Attn <> AnsVal Then cur_impAss_Rec.AtRisk_Attn = AnsVal : DirtyFlag = True
                Case "chk_AtRisk_Clinical"
                    If chk_AtRisk_Clinical_0.IsChecked AndAlso chk_AtRisk_Clinical_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_AtRisk_Clinical_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_AtRisk_Clinical_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_AtRisk_Clinical_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_AtRisk_Clinical_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.AtRisk_Clnc <> AnsVal Then cur_impAss_Rec.AtRisk_Clnc = AnsVal : DirtyFlag = True
                Case "chk_AtRisk_Eye"
                    If chk_AtRisk_Eye_0.IsChecked AndAlso chk_AtRisk_Eye_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_AtRisk_Eye_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_AtRisk_Eye_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_AtRisk_Eye_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_AtRisk_Eye_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.AtRisk_Eye <> AnsVal Then cur_impAss_Rec.AtRisk_Eye = AnsVal : DirtyFlag = True
                Case "chk_AtRisk_General"
                    If chk_AtRisk_General_0.IsChecked AndAlso chk_AtRisk_General_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_AtRisk_General_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_AtRisk_General_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_AtRisk_General_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_AtRisk_General_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.AtRisk_Gen <> AnsVal Then cur_impAss_Rec.AtRisk_Gen = AnsVal : DirtyFlag = True
                Case "chk_BodyTremors"
                    If chk_BodyTremors_0.IsChecked AndAlso chk_BodyTremors_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_BodyTremors_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_BodyTremors_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_BodyTremors_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_BodyTremors_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    ' Each Case label must equal the control-name prefix, apart from case. The
                    ' record field it writes need not share that name, as Romberg_BodyTremors
                    ' shows here.
                    If cur_impAss_Rec.Romberg_BodyTremors <> AnsVal Then cur_impAss_Rec.Romberg_BodyTremors = AnsVal : DirtyFlag = True
                Case "chk_Eye_Contacts"
                    If chk_Eye_Contacts_0.IsChecked AndAlso chk_Eye_Contacts_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_Eye_Contacts_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_Eye_Contacts_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_Eye_Contacts_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_Eye_Contacts_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.Eye_ContactsGlasses <> AnsVal Then cur_impAss_Rec.Eye_ContactsGlasses = AnsVal : DirtyFlag = True
                Case "chk_Eye_Nystagmus"
                    If chk_Eye_Nystagmus_0.IsChecked AndAlso chk_Eye_Nystagmus_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_Eye_Nystagmus_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_Eye_Nystagmus_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_Eye_Nystagmus_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_Eye_Nystagmus_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.Eye_RestingNystagmus <> AnsVal Then cur_impAss_Rec.Eye_RestingNystagmus = AnsVal : DirtyFlag = True
                Case "chk_Eye_PupilSize"
                    If chk_Eye_PupilSize_0.IsChecked AndAlso chk_Eye_PupilSize_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_Eye_PupilSize_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_Eye_PupilSize_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_Eye_PupilSize_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_Eye_PupilSize_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.Eye_EqualPupilSize <> AnsVal Then cur_impAss_Rec.Eye_EqualPupilSize = AnsVal : DirtyFlag = True
                Case "chk_Eye_Tracking"
                    If chk_Eye_Tracking_0.IsChecked AndAlso chk_Eye_Tracking_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_Eye_Tracking_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_Eye_Tracking_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_Eye_Tracking_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_Eye_Tracking_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.Eye_EqualTracking <> AnsVal Then cur_impAss_Rec.Eye_EqualTracking = AnsVal : DirtyFlag = True
                Case "chk_EyelidTremors"
                    If chk_EyelidTremors_0.IsChecked AndAlso chk_EyelidTremors_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_EyelidTremors_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_EyelidTremors_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_EyelidTremors_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_EyelidTremors_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.Romberg_EyelidTremors <> AnsVal Then cur_impAss_Rec.Romberg_EyelidTremors = AnsVal : DirtyFlag = True
                Case "chk_InitQuestion"
                    If chk_InitQuestion_0.IsChecked AndAlso chk_InitQuestion_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_InitQuestion_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_InitQuestion_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_InitQuestion_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_InitQuestion_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    ' This question's answer is kept in the AnswersID field of the record.
                    If cur_impAss_Rec.AnswersID <> AnsVal Then cur_impAss_Rec.AnswersID = AnsVal : DirtyFlag = True
                Case "chk_MedicallyStable"
                    If chk_MedicallyStable_0.IsChecked AndAlso chk_MedicallyStable_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_MedicallyStable_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_MedicallyStable_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_MedicallyStable_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_MedicallyStable_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    If cur_impAss_Rec.MedStable <> AnsVal Then cur_impAss_Rec.MedStable = AnsVal : DirtyFlag = True
                ' The three sway groups also tie a distance to the answer. A "Y" keeps whatever
                ' distance was entered, while "N" wipes it.
                Case "chk_SwayCircular"
                    If chk_SwayCircular_0.IsChecked AndAlso chk_SwayCircular_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_SwayCircular_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_SwayCircular_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_SwayCircular_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_SwayCircular_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    ' On "N" the distance is reset to -1 and its text box emptied every time, even
                    ' when the answer has not changed. This reset alone does not set DirtyFlag;
                    ' only a change of the answer itself does.
                    If AnsVal = "N" Then
                        ' The -1 is written without comparing it to the old value. The record can
                        ' therefore change while DirtyFlag stays False, for example when "N" is
                        ' clicked again on an answer already "N" with a distance still stored.
                        ' Update_Rec then passes nothing on unless lclmodified was already True.
                        cur_impAss_Rec.Romberg_SwayCircular_Dist = -1
                        ' The reset runs before the answer comparison below. A change from "Y" to
                        ' "N" therefore both wipes the distance and marks the record dirty in the
                        ' same call.
                        txt_SwayCircular.Text = ""
                    End If
                    ' A "Y" or "" answer leaves Romberg_SwayCircular_Dist and its text box as they
                    ' were.
                    If cur_impAss_Rec.Romberg_SwayCircular <> AnsVal Then cur_impAss_Rec.Romberg_SwayCircular = AnsVal : DirtyFlag = True
                Case "chk_SwayFront2Back"
                    If chk_SwayFront2Back_0.IsChecked AndAlso chk_SwayFront2Back_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_SwayFront2Back_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_SwayFront2Back_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_SwayFront2Back_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_SwayFront2Back_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    ' Same rule as the circular sway: "N" resets the distance to -1 and clears the
                    ' box without setting DirtyFlag by itself.
                    If AnsVal = "N" Then
                        cur_impAss_Rec.Romberg_SwayFront2Back_Dist = -1
                        txt_SwayFront2Back.Text = ""
                    End If
                    If cur_impAss_Rec.Romberg_SwayFront2Back <> AnsVal Then cur_impAss_Rec.Romberg_SwayFront2Back = AnsVal : DirtyFlag = True
                Case "chk_SwaySide2Side"
                    If chk_SwaySide2Side_0.IsChecked AndAlso chk_SwaySide2Side_1.IsChecked Then
                        If AnsID = "1" Then
                            chk_SwaySide2Side_0.IsChecked = False
                            AnsVal = "Y"
                        Else
                            chk_SwaySide2Side_1.IsChecked = False
                            AnsVal = "N"
                        End If
                    Else
                        If chk_SwaySide2Side_0.IsChecked Then
                            AnsVal = "N"
                        ElseIf chk_SwaySide2Side_1.IsChecked Then
                            AnsVal = "Y"
                        Else
                            AnsVal = ""
                        End If
                    End If
                    ' Same rule as the other sway tests: "N" resets the distance to -1 and clears
                    ' the box without setting DirtyFlag by itself.
                    If AnsVal = "N" Then
                        cur_impAss_Rec.Romberg_SwaySide2Side_Dist = -1
                        txt_SwaySide2Side.Text = ""
                    End If
                    If cur_impAss_Rec.Romberg_SwaySide2Side <> AnsVal Then cur_impAss_Rec.Romberg_SwaySide2Side = AnsVal : DirtyFlag = True
            End Select
            ' This method only ever sets lclmodified to True and never clears it.
            If DirtyFlag = True Then
                ' lclmodified is window state shared with Update_Rec, and setting it here is what
                ' later lets Update_Rec pass the change on.
                lclmodified = True
            End If
        Catch ex As Exception

        Finally
            ' Runs on normal exit, early exit and exception alike, so the guard cannot stay set
            ' and block every later call.
            inside = False
        End Try

    End Sub


    ''' <summary>
    ''' Passes local changes to the caller only when editing is allowed and something changed. It
    ''' returns True in every case, including when nothing was sent.
    ''' </summary>
    Private Function Update_Rec() As Boolean
        ' When lclCanEdit is False nothing is passed on and lclmodified keeps its value. Changes
        ' made meanwhile are still sent by a later call made while lclCanEdit is True.
        If lclCanEdit = True Then
            ' Both flags must be True. This inner test keeps an unchanged record from setting
            ' Remote_Cmd.
            If lclmodified = True Then
                ' lclmodified is known to be True here, so this marks the whole record set as
                ' changed.
                lclimpAss_AllRecs.Modified = lclmodified
                ' The calling form reads Remote_Cmd and saves on "Update".
                lclCallingForm.Remote_Cmd = "Update"
            End If
        End If
        ' lclmodified is not reset here, so each later call sends "Update" again until other code
        ' clears the flag.
        Return True
    End Function


End Class
