Option Compare Text

Imports System.Deployment.Application
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor
Imports DorvaLor.Share_Rpts

Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region " Class Level Fields "

#End Region

#Region " Class Level Declarations "

    ''' <summary>
    ''' Builds the display text of one med field across the listed revisions.
    ''' </summary>
    Private Function FmtChgdText(ByRef medsLst As Visit_Meds, fld As String) As String

        Dim i, j As Integer
        Dim val As String

        Dim fld_lst As New List(Of TxtNum)

        If medsLst.Count <= 1 Then
            ' We generally only come here when adding / editing a med.
            ' Usually we retrieve the current data first so just the last (current) index
            ' If were doing a new visit the list is empty so index begins at zero.
            ' If the last revision was deleted (and index is -1) begin at zero.
            j = medsLst.Count - 1
            If j < 0 Then j = 0
        Else
            ' This is used in case we are showing multiple deletions.
            ' Has never happened yet.
            j = 0
        End If

        ' An empty list skips the loop. Each entry adds one value tagged with its revision number,
        ' even when the field name is unknown and the value is blank.
        For i = j To medsLst.Count - 1
            val = ""
            With medsLst(i)
                Select Case fld.ToUpper
                    Case "MEDCODE"
                        val = .Spec_Code
                    Case "MED_TIME"
                        ' A time below 1 is treated as unset and shown blank.
                        If .Med_Time < 1 Then
                            val = ""
                        Else
                            val = FmtTime(.Med_Time)
                        End If
                    Case "MED_NOTES"
                        val = RemoveStarredText(.Notes).Trim
                        If val.EndsWith(CRLF) Then
                            val = val.Substring(0, val.Length - 2)
                        End If
                End Select
                fld_lst.Add(New TxtNum(val, .Revision_No))
            End With
        Next

        Return fmt_TN_Lst(fld_lst, True)

    End Function
    ''' <summary>
    ''' Builds the display text of one procedure field across the listed revisions.
    ''' </summary>
    Private Function FmtChgdText(ByRef procsLst As Visit_Procs, fld As String) As String

        Dim i, j As Integer
        Dim val As String

        Dim fld_lst As New List(Of TxtNum)

        If procsLst.Count <= 1 Then
            ' We generally only come here when adding / editing a procedure.
            ' Usually we retrieve the current data first so just the last (current) index
            ' If were doing a new visit the list is empty so index begins at zero.
            ' If the last revision was deleted (and index is -1) begin at zero.
            j = procsLst.Count - 1
            If j < 0 Then j = 0
        Else
            ' This is used in case we are showing multiple deletions.
            ' Has never happened yet.
            j = 0
        End If

        For i = j To procsLst.Count - 1
            val = ""
            With procsLst(i)
                Select Case fld.ToUpper
                    Case "ASSISTED"
                        val = .Assisted
                    Case "ADMINISTER_BY"
                        val = .Administer_By
                    Case "START"
                        If .Proc_Start < 1 Then
                            val = ""
                        Else
                            val = FmtTime(.Proc_Start)
                        End If
                    Case "END"
                        If .Proc_End < 1 Then
                            val = ""
                        Else
                            val = FmtTime(.Proc_End)
                        End If
                    Case "NOTES"
                        val = RemoveStarredText(.Notes).Trim
                        If val.EndsWith(CRLF) Then
                            val = val.Substring(0, val.Length - 2)
                        End If
                End Select
                fld_lst.Add(New TxtNum(val, .Revision_No))
            End With
        Next

        Return fmt_TN_Lst(fld_lst, True)

    End Function
    ''' <summary>
    ''' Returns the check-in reason found in the student explanation and may rewrite that
    ''' explanation and fill visit defaults. Returns an empty string when no reason is found.
    ''' </summary>
    Private Function Get_ChkInReason(ByRef vst As Visit_Log) As String

        Dim chkin_reason As String = ""
        Dim done_this_stuff As Boolean = False

        ' This is tricky. Student_Explanation may or may not contain a Char(168)! It is used to denote a stars-in / done-in.
        If vst.Student_Explanation.Contains(Convert.ToChar(168)) Then
            Dim st, endn As Integer
            Dim stValue As String = ""
            Dim paramList As New List(Of String)
            With vst
                Split_CombinedTxt(.Student_Explanation, stValue, paramList)
                st = stValue.IndexOf(Convert.ToChar(168))
                endn = FindClosingParen(stValue, st, """", Convert.ToChar(168) & Convert.ToChar(168))
                ' No closing marker found; append one.
                If endn = -1 Then
                    ' The closing marker is added to both the parsed copy and the stored
                    ' explanation, so the Replace below can still find stValue inside
                    ' Student_Explanation.
                    stValue &= Convert.ToChar(168)
                    .Student_Explanation &= Convert.ToChar(168)
                    endn = stValue.LastIndexOf(Convert.ToChar(168))
                End If

                ' The reason keeps both markers. Example: st=4 and endn=10 give a length of 7.
                chkin_reason = stValue.Substring(st, endn - st + 1)
                ' When the reason does not open the text, it is moved to the front on its own
                ' line, and the text before and after it is joined after the line break. Example:
                ' with the reason at st=6 and endn=12, characters 0–5 and 13 onward follow it.
                If st <> 0 Then .Student_Explanation = .Student_Explanation.Replace(stValue, chkin_reason & CRLF & stValue.Substring(0, st) & " " & (stValue & " ").Substring(endn + 1).Trim)

            End With
            done_this_stuff = True
        ElseIf vst.Visit_Type = "Check-In" Then
            done_this_stuff = True
        End If

        If done_this_stuff = True Then
            With vst
                .ShortDescrip = ""
                ' Defaults fill only blank fields, using the first combo entry. An empty combo
                ' leaves the field blank.
                If (.ReleaseTo.Trim.Length = 0) AndAlso (cbo_ReleaseTo.Items.Count > 0) Then .ReleaseTo = Get_cbo_Text(cbo_ReleaseTo, 0)
                If (.Contacted.Trim.Length = 0) AndAlso (cbo_Contacted.Items.Count > 0) Then .Contacted = Get_cbo_Text(cbo_Contacted, 0)
                ' SentFrom can still come back empty when the referring-teacher setting is off or
                ' the teacher is not in the list.
                If (.SentFrom.Trim.Length = 0) Then .SentFrom = Get_Refer_Tchr()
            End With
        End If

        Return chkin_reason

    End Function
    Private Function Get_Combined_Text(ByRef sl As dispClrList, ByRef txt_ctrl As TextBox) As String

        ' Used to create a string combining one or more checklists. This maximizes the use of
        ' the 255 column space while still employing checklists.
        ' Enclose the checklist text in square brackets.

        Dim valu As String = ""
        Dim i As Integer

        ' Any error returns the text built so far.
        Try
            For i = 0 To sl.Count - 1
                If sl(i).IsChecked Then
                    ' Checked items come first, each in brackets, then the trimmed free text.
                    ' Example: Fever and Cough checked with "mild" typed gives
                    ' "[Fever][Cough]mild".
                    valu &= "[" & sl(i).ToString & "]"
                End If
            Next
            valu &= txt_ctrl.Text.Trim
        Catch ex As Exception
        End Try

        Return valu

    End Function
    Private Function Get_Combined_Text(ByRef sl As dispSimpleList, ByRef txt_ctrl As TextBox) As String

        ' Used to create a string combining one or more checklists. This maximizes the use of
        ' the 255 column space while still employing checklists.
        ' Enclose the checklist text in square brackets.

        Dim valu As String = ""
        Dim i As Integer

        For i = 0 To sl.Count - 1
            If sl(i).IsChecked Then
                valu &= "[" & sl(i).ToString & "]"
            End If
        Next

        Return valu & txt_ctrl.Text.Trim

    End Function
    Private Function Get_Refer_Tchr() As String
        Dim s As String = "", whatToDoWithTchr As String = clsListParams.Value("Global", "Set_Refer_Tchr").Trim
        Dim t_idx As Integer

        ' An unset option counts as Yes. Only its first letter is tested, so values starting with
        ' Y or T in any case turn the lookup on.
        If whatToDoWithTchr.Length = 0 Then whatToDoWithTchr = "Yes"
        If "YT".Contains(whatToDoWithTchr.Substring(0, 1).ToUpper) Then
            t_idx = Teacherlst_All.Get_Index(cur_stud.Teacher_Key)
            If t_idx > -1 Then s = Teacherlst_All(t_idx).FullName
        End If

        Return s
    End Function
    ''' <summary>
    ''' Loads a visit's revisions and returns the latest one, with its current med and procedure and
    ''' its special and implied-assessment lists. Returns True only when visit rows exist and
    ''' loading finishes.
    ''' </summary>
    Private Function Get_Visit_Data(ByVal stmt As String,
                             ByRef vsts As Visit_Logs,
                             ByRef cur_vst As Visit_Log,
                             ByRef mds As Visit_Meds, ByRef cur_md As Visit_Med,
                             ByRef prcs As Visit_Procs, ByRef cur_prc As Visit_Proc,
                             ByRef spls As Visit_Spcls, ByRef impAsses As Visit_ImpAsses) As Boolean

        Dim i, num_revs, idx, high_vstno As Integer
        Dim success As Boolean = False

        Try
            ' First get current data
            vsts.Clear()
            num_revs = vsts.Load_col(stmt)

            If num_revs > 0 Then
                high_vstno = -1
                idx = 0
                For i = 0 To vsts.Count - 1
                    Dim revno As Integer = vsts(i).Revision_No
                    If revno > high_vstno Then
                        ' Array should constitute the revision trail; get highest value.
                        high_vstno = revno
                        idx = i
                    End If
                Next
                ' Strict > keeps the first row when two rows share the highest revision.
                cur_vst = vsts(idx)
                ' Get these two to pass to the overall class for the lookups that depend
                ' upon the current visit/revision
                visit_key = cur_vst.Visit_No
                visit_revno = cur_vst.Revision_No

                num_revs = mds.Get_Meds(vstr_key, visit_key)
                If num_revs > 0 Then
                    ' mds can contain multiple revs per med per visit. 
                    ' Get the last one for this visit; This will be what we display and change.
                    ' It is possible that no rows match this rev number (i.e., all records
                    ' for this visit have been deleted.
                    idx = -1
                    ' The first med row matching the visit's current revision is taken. When none
                    ' matches, an empty record is edited instead.
                    For i = 0 To mds.Count - 1
                        If mds(i).Revision_No = visit_revno Then
                            idx = i
                            Exit For
                        End If
                    Next
                    If idx > -1 Then
                        cur_md = mds(idx)
                        If cur_md.Revision_No <> visit_revno Then
                            ' This catches the scenario where all revs for a given visit no were
                            ' deleted. In such a case, we want to start with a new/empty med-rec.
                            cur_md = New Visit_Med
                        End If
                    Else
                        cur_md = New Visit_Med
                    End If
                Else
                    cur_md = New Visit_Med
                End If
                ' Procedures
                num_revs = prcs.Get_Procs(vstr_key, visit_key)
                If num_revs > 0 Then
                    ' prcs can contain multiple revs per proc per visit. 
                    ' Get the last one for this visit; This will be what we display and change.
                    ' It is possible that no rows match this rev number (i.e., all records
                    ' for this visit have been deleted.
                    idx = -1
                    ' The first procedure row matching the visit's current revision is taken. When
                    ' none matches, an empty record is edited instead.
                    For i = 0 To prcs.Count - 1
                        If prcs(i).Revision_No = visit_revno Then
                            idx = i
                            Exit For
                        End If
                    Next
                    If idx > -1 Then
                        cur_prc = prcs(idx)
                        If cur_prc.Revision_No <> visit_revno Then
                            ' This catches the scenario where all revs for a given visit no were
                            ' deleted. In such a case, we want to start with a new/empty proc-rec.
                            cur_prc = New Visit_Proc
                        End If
                    Else
                        cur_prc = New Visit_Proc
                    End If
                Else
                    cur_prc = New Visit_Proc
                End If
                ' Special Types
                num_revs = spls.Get_Spcls(vstr_key, visit_key)
                ' Now Implied Assessments
                num_revs = impAsses.Get_ImpAssessments(vstr_key, visit_key)

                success = True
            Else
                ' With no visit rows, every ByRef output is replaced with an empty object, and the
                ' keys reset to 0, so callers never keep a stale visit.
                cur_vst = New Visit_Log
                mds = New Visit_Meds : cur_md = New Visit_Med
                prcs = New Visit_Procs : cur_prc = New Visit_Proc
                spls = New Visit_Spcls
                impAsses = New Visit_ImpAsses
                visit_key = 0 : visit_revno = 0
                success = False
            End If
        Catch ex As Exception
            ' On an error, the outputs may be partly filled and the result stays False. It is
            ' logged only when uiTrace is on.
            If uiTrace Then Logit.LogMulti("VisitDtl.Get_Visit_Data: Error - " & ex.Message)
        End Try

        Return success

    End Function

#End Region

End Class
