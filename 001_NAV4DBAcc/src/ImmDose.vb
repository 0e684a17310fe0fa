Option Compare Text
Option Strict On
Option Explicit On

Imports System.Collections.ObjectModel

<System.Runtime.InteropServices.ComVisible(False)>
Public Class ImmDose
    Public Reqs As List(Of ImmReq) = New List(Of ImmReq)
    Private lclDoseNo As Short = -1
    Private lclDueDate As Date = #1/1/1900#
    Private lclReason As String = ""

    Public Property DoseNo() As Short
        Get
            Return lclDoseNo
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclDoseNo = 0
            Else
                lclDoseNo = value
            End If
        End Set
    End Property

    Public Property DueDate() As Date
        Get
            Return lclDueDate
        End Get
        Set(ByVal value As Date)
            If IsDBNull(value) Then
                lclDueDate = #1/1/1900#
            Else
                lclDueDate = value
            End If
        End Set
    End Property

    Public Property Reason() As String
        Get
            Return lclReason
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclReason = ""
            Else
                lclReason = value
            End If
        End Set
    End Property

    Public Function CheckDose(ByRef vac As ImmVaccine, ByRef all_imms As Immunizations, ByVal dates_col As Collection(Of Date), ByVal gndr As String, ByVal dob As Date, ByVal grd As Short) As Integer
        'this checks vaccine and returns number meaning
        '-99 -- error occured
        '-1 -- due (only dose on file is older than required min age)
        '-1 -- due (missing prior dose(s) due as of today)
        '0 -- due
        '1 -- overdue
        '2 -- has had all doses of vaccine
        '3 -- no more doses of vaccine are due
        '4 -- not required
        '6 -- no requirement at this time
        Dim paths As New List(Of String)
        ' Passes 1/1/1900 as the unset assessment date, a starting count of 0 and a throwaway path
        ' list.
        Return CheckDose(vac, all_imms, dates_col, gndr, dob, grd, #1/1/1900#, 0, 0, paths)
    End Function

    Public Function CheckDose(ByRef vac As ImmVaccine, ByRef all_imms As Immunizations, ByVal dates_col As Collection(Of Date), ByVal gndr As String, ByVal dob As Date, ByVal grd As Short, ByVal AssessDate As Date) As Integer
        'this checks vaccine and returns number meaning
        '-99 -- error occured
        '-1 -- due (only dose on file is older than required min age)
        '-1 -- due (missing prior dose(s) due as of today)
        '0 -- due
        '1 -- overdue
        '2 -- has had all doses of vaccine
        '3 -- no more doses of vaccine are due
        '4 -- not required
        '6 -- no requirement at this time
        Dim paths As New List(Of String)
        Return CheckDose(vac, all_imms, dates_col, gndr, dob, grd, AssessDate, 0, 0, paths)

    End Function

    Public Function CheckDose(ByRef vac As ImmVaccine, ByRef all_imms As Immunizations, ByVal dates_col As Collection(Of Date), ByVal gndr As String, ByVal dob As Date, ByVal grd As Short, ByVal AssessDate As Date, ByRef last_used As Integer, ByRef reqNo As Integer, ByRef pathTaken As List(Of String)) As Integer
        'this checks vaccine and returns number meaning
        '-99 -- error occured
        '-1 -- due (only dose on file is older than required min age)
        '-1 -- overdue (no record of dose)
        '-1 -- due (missing prior dose(s) due as of today; overrides a past due dose)
        '0 -- due
        '1 -- overdue (not due at this moment but scheduled in the past)
        '2 -- has had all doses of vaccine
        '3 -- no more doses of vaccine are due
        '4 -- not required
        '6 -- no requirement at this time

        Dim msg As String = ""
        Dim msg_out As Integer = 0
        Dim itm As Integer = 0
        Dim min_used As Integer = 99

        ' Output state is cleared on every call, so a due date or reason from an earlier call
        ' never carries over.
        lclReason = ""
        lclDueDate = #1/1/1900#
        reqNo = 0

        ' A dose with no rules is reported as not required, and its reason stays blank.
        If Reqs.Count = 0 Then
            Return 4
        End If

        Dim pk_lst As Collection(Of String) = New Collection(Of String)
        Dim dates_lst As Collection(Of Date) = New Collection(Of Date)
        Dim ovd_dates_lst As Collection(Of Date) = New Collection(Of Date)
        Dim rsn_lst As Collection(Of String) = New Collection(Of String)

        'check for large gap between 19 and 19-1001: if situation special, remove some earlier doses
        If vac.Immuniz_Code = 1019 Then
            If Not vac.Substitute_Code.Contains("1001") Then
                Dim vcc_search As New Collection(Of Short) 'add dates of 19-1001 as dates that could be substituted
                vcc_search.Add(1001)
                vcc_search.Add(1012)
                ' Dates of code 19 under substitutes 1001/1012 that are not already in dates_col
                ' are passed to each rule as a separate list.
                dates_lst = ImmVaccine.Get_Dates(all_imms, 19, #1/1/1900#, #1/1/1900#, 1001, vcc_search)

                ' Walks backwards so that RemoveAt does not skip the item that shifts into the
                ' removed slot.
                For x As Integer = dates_lst.Count - 1 To 0 Step -1
                    If dates_col.Contains(dates_lst(x)) Then
                        dates_lst.RemoveAt(x)
                    End If
                Next

            End If
        End If

        Dim x_due As Boolean = False
        Dim r_cnt As Integer = 0
        Dim key As String = ""
        Dim m_lng As Integer
        Dim m_lst_used As Integer
        Dim m_rcd_num As Integer
        Dim m_req_num As Integer
        Dim lclDate As Date
        For Each r In Reqs
            msg = ""
            lclDate = #1/1/1900#
            ' Each rule starts from the caller's count, so one rule's consumption does not affect
            ' the next.
            m_lst_used = last_used
            r_cnt += 1
            If r.CheckReq(vac, dates_col, dates_lst, gndr, dob, grd, AssessDate, m_lst_used, msg_out, msg, lclDate, pathTaken) = True Then
                x_due = True
            End If

            ' Returns straight away, so later rules are never checked and the output fields stay
            ' blank.
            If msg_out = 1 Then Return 3
            If msg_out = 6 Then Return 4
            ' These raw codes are dropped without being recorded. A raw -8 is still kept after
            ' being remapped to -4.
            If msg_out = -1 Or msg_out = -2 Or msg_out = -4 Then
                'do nothing
            Else
                If msg_out = -8 Then
                    msg_out = -4 ' needs to be ovd, not due
                ElseIf msg_out = -13 Then
                    msg_out = -3
                ElseIf msg_out < 0 Then
                    msg_out = -1
                End If
                ' Key layout is rule number, then the two-digit uses count, then the two-digit
                ' code; rule 2 with uses 5 and code 1 gives "20501", and code -1 gives "205-01".
                ' The uses count must stay at 0 to 99, or its extra digit shifts into the rule
                ' number when decoded.
                key = r_cnt.ToString & m_lst_used.ToString("00") & msg_out.ToString("00")
                pk_lst.Add(key)
                ovd_dates_lst.Add(lclDate)
                rsn_lst.Add(msg)
            End If
        Next

        SafeNativeMethods.Do_Events()

        ' lclDate and msg here come from the last rule checked.
        If dates_col.Count = 0 AndAlso pk_lst.Count = 0 Then 'no doses are due/overdue
            ' Dates before 1/3/1900 are treated as the unset 1/1/1900 default.
            If lclDate < #1/3/1900# Then lclDate = Today()
            If msg.Length = 0 OrElse (msg = "Not in age range" OrElse msg = "Not in grade range") Then msg = "No doses for this vaccine." ' make sure that generic ovd msgs aren't used (they may merge with valid ovd dose and supp another cell)
            itm = -1 'set so this Then clause is skipped below
            min_used = last_used
            msg_out = -1 'key to scanning in ImmVaccine shows that there are no "Close Vax" reqs for them to check
            lclDueDate = lclDate
            lclReason = msg
        Else
            itm = -99
            min_used = 99
            ' Keeps the highest code. On a tie, it keeps the entry with the lowest uses count, and
            ' a later entry with an equal count replaces an earlier one. Due date, reason and rule
            ' number always come from the same index as the chosen key.
            For p = 0 To pk_lst.Count - 1
                key = pk_lst(p)
                ' Negative codes are split at the minus sign. Positive codes are split off as the
                ' last two characters.
                m_lng = key.IndexOf("-"c)
                If m_lng = -1 Then m_lng = key.Length - 2 ' backs up to ignore "00" batch endng
                m_lst_used = SharedFns.ParseInt(key.Substring(0, m_lng))
                ' Continuing the example, "205" becomes rule 2 (205 \ 100) and uses 5 (205 Mod
                ' 100).
                m_rcd_num = m_lst_used \ 100
                m_lst_used = m_lst_used Mod 100
                m_req_num = SharedFns.ParseInt(key.Substring(m_lng))
                If m_req_num = 6 Then
                    'skip it: -- means "no requirement at this time"; this is used in vaccines that have waiting periods between multiple doses
                Else
                    ' Once a 5 is held, any positive code replaces it, and a 0 replaces it only
                    ' when it has a lower uses count.
                    If itm = 5 Then
                        If m_req_num >= 0 Then
                            If m_req_num = 0 AndAlso m_lst_used < min_used Then
                                ' if both immed and close are due, and they begin on the same day (ovd_dates_lst is identical for both)
                                'then keep the one with the shortest initial valid age period
                                itm = m_req_num
                                reqNo = m_rcd_num
                                min_used = m_lst_used
                                lclDueDate = ovd_dates_lst(p)
                                lclReason = rsn_lst(p)
                            ElseIf m_req_num > 0 Then
                                itm = m_req_num
                                reqNo = m_rcd_num
                                min_used = m_lst_used
                                lclDueDate = ovd_dates_lst(p)
                                lclReason = rsn_lst(p)
                            End If
                        End If
                    ElseIf m_req_num > itm Then
                        itm = m_req_num
                        reqNo = m_rcd_num
                        If m_req_num < 0 Then
                            ' A negative result counts as one use past the caller's starting
                            ' count.
                            min_used = last_used + 1
                        Else
                            min_used = m_lst_used
                        End If
                        lclDueDate = ovd_dates_lst(p)
                        lclReason = rsn_lst(p)
                    ElseIf m_req_num = itm Then
                        If m_lst_used <= min_used Then
                            itm = m_req_num
                            reqNo = m_rcd_num
                            If m_req_num < 0 Then
                                min_used = last_used + 1
                            Else
                                min_used = m_lst_used
                            End If
                            lclDueDate = ovd_dates_lst(p)
                            lclReason = rsn_lst(p)
                        End If
                    End If
                End If
            Next


            If x_due = False Then
                'there are due and/or ovd doses, but none met all barriers, ergo make pseudo reason to display
                itm = -1
                reqNo = 0

                If lclReason.Length = 0 OrElse (lclReason = "Not in age range" OrElse lclReason = "Not in grade range") Then   'make sure that generic ovd msgs aren't used (they may merge with valid ovd dose and supp another cell)
                    lclReason = "Dose #" & DoseNo.ToString & " requirements have not been met."
                    If lclDueDate < #1/3/1900# Then lclDueDate = Today()
                End If
            End If
        End If
        ' Reached only when every recorded key was code 6 or nothing was recorded, and at least
        ' one rule passed.
        If itm = -99 Then
            'rqds have not been met (svced later or earlier)
            If x_due Then
                'there were one or more immed reqs not met, but at least one close vax req was, though that close vax req was not a valid response
                itm = 0
                lclDueDate = #1/1/1900#
                lclReason = ""
            Else
                lclDueDate = #1/1/1900#
                lclReason = "Not required."
                itm = 4 'not required
            End If
            min_used = last_used
        ElseIf itm < 0 AndAlso x_due <> False Then
            last_used = min_used
        Else
            last_used = min_used
        End If
        msg_out = itm
        If msg_out >= 0 Then
            If last_used <= min_used Then
                last_used = min_used
            End If
        End If

        ' A code of 99 is reported as not required.
        If msg_out = 99 Then
            msg_out = 4
            lclDueDate = #1/1/1900#
            lclReason = "Not required."
        End If

        Return msg_out
    End Function


    Public Sub Renum(ByVal imm_cod As Short, ByVal dos As Short)
        For x As Integer = 0 To Reqs.Count - 1
            ' Numbers conditions 1..n in list order, so reordering Reqs changes their numbers.
            Reqs(x).Condition_No = CShort(x + 1)
        Next
    End Sub
End Class
