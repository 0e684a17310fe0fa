' Applies a saved visit template to the visit being edited and adds a special-assessment record
' for the selected assessment tab. TemplateUpdate splits the template into a log part and a
' medication part and copies their fields into cur_visit and the meds_lst entries for the current
' revision. Add_Spcl_If_Needed stamps a record with the current student, visit and revision keys,
' skips it if spcls_lst already has a match, and otherwise fills it from the active tab's text
' boxes.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.MiscFns
Imports NAV4_DBAcc.BasicEnums
Imports NAV4_DBAcc.EnumsAndTypes
Imports ProjStuf
Imports ProjStuf.NA_Globals
Imports ProjStuf.NA_Main

Partial Public Class VisitDtl
    Inherits Window

#Region "Local Variables"

#End Region

#Region "Template Management Fns"

    ''' <summary>
    ''' The template is split at the first ChrW(167): text before it loads a Visit_Log and text
    ''' after it loads a Visit_Med, each through Text with ChrW(164) as the argument.
    ''' </summary>
    Private Sub TemplateUpdate(ByVal tmplt As String)
        Dim idx As Integer
        Dim tName As String
        Const tmpTerm As Char = ChrW(164)
        Const tmplOff As Char = ChrW(167)

        Dim vl_tmplt As New Visit_Log()
        Dim vm_tmplt As New Visit_Med()

        '1) Split into 2 pieces: Visit_Log & Visit_Med
        idx = tmplt.IndexOf(tmplOff)
        ' A non-blank template without the separator is left unapplied, while a blank one
        ' continues with the default, unloaded log and med objects.
        If idx = -1 Then
            If tmplt.Trim.Length > 0 Then Exit Sub          'Part of the Old Style...
        Else
            vl_tmplt.Text(tmpTerm) = tmplt.Substring(0, idx)
            vm_tmplt.Text(tmpTerm) = tmplt.Substring(idx + 1)
        End If

        '2) Move Relevant Fields from the log_tmplt to cur_visit, parsing as needed...
        With cur_visit
            .Contacted = vl_tmplt.Contacted
            .Notes = vl_tmplt.Notes
            .On_Going = vl_tmplt.On_Going
            .ReleaseTo = vl_tmplt.ReleaseTo

            tName = vl_tmplt.ShortDescrip
            ' Worked example: "[AB-Cough (mild)]" becomes "Cough (mild)]" after the dash, then q
            ' is empty after the "]", and the cut at "(" leaves "Cough".
            If tName.StartsWith("[") AndAlso tName.Contains("-") Then               'Strip out leading area code, followed by -
                tName = (tName & " ").Substring(tName.IndexOf("-") + 1).Trim
            End If
            Dim q As String
            If tName.Contains("]") AndAlso tName.Contains("(") Then
                q = (tName & " ").Substring(tName.IndexOf("]") + 1).Trim        'Anything after the status...

                ' If the text after "]" also occurs before the "]", it is treated as part of the
                ' reason: it is dropped and the name is cut at the "]".
                If q.Length > 0 AndAlso tName.ToLower.IndexOf(q.ToLower) < tName.IndexOf("]") Then
                    q = ""                                         'It was apart of the Reason
                    tName = tName.Substring(0, tName.IndexOf("]")).Trim
                End If

                If q.Length > 0 Then q = ("; " & q)
                tName = (tName & " ").Substring(0, tName.IndexOf("(")).Trim & q
            End If
            ' Drops a trailing bracket left when no "(" was present.
            If tName.EndsWith("]") Then tName = tName.Substring(0, tName.Length - 1)
            .ShortDescrip = tName

            ' The check-in reason is appended after the template's explanation with a single
            ' space.
            If chkInReason.Trim.Length > 0 Then
                .Student_Explanation = (vl_tmplt.Student_Explanation & " " & chkInReason.Trim)
            Else
                .Student_Explanation = vl_tmplt.Student_Explanation
            End If
            .Visit_Type = vl_tmplt.Visit_Type
            .VisitResult = vl_tmplt.VisitResult
            .Modified = True
        End With
        Me("Log") = True
        '3) Add the Med (Only 1 for now), to the visit 
        If meds_lst.Count = 0 Then
            If vm_tmplt.Interventions.Trim.Length > 0 OrElse vm_tmplt.Spec_Code.Trim.Length > 0 Then
                meds_lst.Add(New Visit_Med)
                With meds_lst.Item(0)
                    .Administer_By = NA_Globals.NursesInitials
                    .Student_Key = Lcl_School.School_No
                    .Visit_No = 1
                End With
            End If
        End If
        With vm_tmplt
            For idx = 0 To meds_lst.Count - 1
                ' Only medications on the current revision receive the template values.
                If meds_lst.Item(idx).Revision_No = visit_revno Then
                    meds_lst.Item(idx).Interventions = .Interventions
                    meds_lst.Item(idx).Spec_Code = .Spec_Code
                End If
            Next
        End With
        Me("Med") = True
    End Sub

    ''' <summary>
    ''' The duplicate check uses the Visit_Type already on spcl, before the tab selection below sets
    ''' it.
    ''' </summary>
    Private Sub Add_Spcl_If_Needed(ByRef spcl As Visit_Spcl)
        spcl.Student_Key = vstr_key
        spcl.Visit_No = visit_key
        spcl.Revision_No = visit_revno
        ' This lookup uses the current student, visit and revision keys.
        If spcls_lst.Get_Index(spcl.Student_Key, spcl.Visit_No, spcl.Revision_No, spcl.Visit_Type) > -1 Then Return

        spcl.Student_Key = vstr_key
        spcl.Visit_No = visit_key
        spcl.Revision_No = visit_revno
        Dim vs As Visit_Spcl = spcl
        Select Case CType(tab_Assessments.SelectedItem, TabItem).Name
            Case "tabPg_Flow" : vs.Visit_Type = "Asthma"
            Case "tabPg_Gluco" : vs.Visit_Type = "Diabetes"
            Case "tabPg_Vitals"
                vs.Visit_Type = "Blood Pressure"
                ' Stored as pulse:weight:resp, e.g. "72:110:18"; a blank box leaves an empty slot,
                ' as in "72::18".
                vs.ExtraInfo = txt_BPPulse.Text.Trim & ":" & txt_BPWeight.Text.Trim & ":" & txt_BPResp.Text.Trim
            Case "tabPg_PO"
                vs.Visit_Type = "Pulse Ox"
                ' Prefixing "0" gives "0" for a blank box and leaves a number's value unchanged,
                ' e.g. "097".
                vs.Measure_1 = ParseInt("0" & txt_PulseOx_0.Text.Trim, 0)
                vs.ExtraInfo = txt_POResp.Text.Trim
        End Select

        ' Inserting at index 0 keeps the newest record first.
        If spcls_lst.Count = 0 Then spcls_lst.Add(spcl) Else spcls_lst.Insert(0, spcl)        'Need to ensure the newest is on top of the list!
    End Sub
#End Region

End Class
