' Builds a two-column summary, either per Spec_Code value or per intervention, by reading the
' whole source reader up front into the name list lst with parallel count and minutes arrays.
' DataInitialize chooses the aggregation from the sub-report number, then swaps in a second
' recordset whose row count equals lst.Count, so Detail_Format runs once per entry. Detail_Format
' steps rowIdx through the arrays and adds to the grand totals, which GrpFtr_Format prints.
' Split_Time shares a visit's minutes among its interventions.
Imports System.Collections.ObjectModel
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns

Public Class RptMedCodes : Inherits NABaseRpt

    ''' <summary>
    ''' Count and minutes for each entry, indexed in step with lst; in the Spec_Code path they grow
    ''' in blocks of 100, so they may be longer than lst.
    ''' </summary>
    Private tot_studs() As Integer
    Private tot_mins() As Integer
    Private lst As List(Of String)
    ''' <summary>
    ''' Grand totals built up as detail rows print and shown in the group footer.
    ''' </summary>
    Private ttl_studs, ttl_mins As Integer
#Region "Data Initialize"
    Private Sub RptMedCodes_DataInitialize(sender As Object, e As EventArgs) _
               Handles Me.DataInitialize
        Dim mySQL As String = ""

        Try
            lst = New List(Of String)
            ttl_studs = 0 : ttl_mins = 0
            Select Case ReportData.SubReportNo
                Case 0
                    lbl_Hdr1.Text = NA_Globals.Med_Code_Name
                    proc_Med_Codes(dr)
                    mySQL = " Spec_Code "
                Case 1
                    lbl_Hdr1.Text = "Intervention"
                    lbl_Hdr2.Text = "# Interventions"
                    proc_Interventions(dr)
                    mySQL = " Interventions "
            End Select
            ' The second query only supplies one row per lst entry so the report engine has that
            ' many detail passes; its column values are not read.
            mySQL = "Select top " & lst.Count.ToString & mySQL &
                    "From Visit_Meds (Nolock)"
            ReportData.RetrieveData(1, mySQL)
            dr = ReportData.Recordset
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptMedCodes:DataInitialize")
        End Try
    End Sub
    ''' <summary>
    ''' Index of the next lst entry to print, advanced only by Detail_Format.
    ''' </summary>
    Dim rowIdx As Integer
#End Region

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Try
            ' An empty list stops reading before the arrays are touched, which matters because the
            ' Spec_Code path leaves them unallocated when no rows were read.
            If rowIdx >= lst.Count Then
                StopReading = True : Exit Sub
            End If
            CurrentRecord += 1
            txt_MedCode.Text = lst(rowIdx)
            txt_NoStuds.Text = tot_studs(rowIdx).ToString("##,##0")
            txt_NoMins.Text = fmt_HrsMins(tot_mins(rowIdx))
            ttl_studs += tot_studs(rowIdx) : ttl_mins += tot_mins(rowIdx)
            rowIdx += 1
            ' Stops right after the last entry so no extra blank detail row is formatted.
            If rowIdx >= lst.Count Then StopReading = True : Exit Sub
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptMedCodes:DataInitialize")
        End Try
    End Sub

    Private Sub GrpFtr_Format(sender As Object, e As EventArgs) Handles GrpFtr.Format
        txt_NoStudsTot.Text = ttl_studs.ToString("###,##0")
        txt_NoMinsTot.Text = fmt_HrsMins(ttl_mins)
    End Sub

#Region " Interventions "
    ''' <summary>
    ''' Each row's Interventions text holds bracketed names; every name found counts one for that
    ''' name and gets a share of the row's elapsed minutes. After all rows are read, names are
    ''' sorted and the counts are copied across to match.
    ''' </summary>
    Private Sub proc_Interventions(ByRef dr As SqlClient.SqlDataReader)
        Const incr As Integer = 100
        Dim mx As Integer = incr, ary_in As Integer, time_in, time_out As Integer
        Dim itms() As String, itm As String, lst_in As List(Of String)
        Dim etms As Collection(Of Integer)
        Dim j As Integer, studs(mx), elapsed(mx) As Integer, cnt As Integer = 0

        While dr.Read
            itm = drStr(dr, "Interventions").Trim

            ' For example, "[A][B]" splits into "[A", "[B" and "", so A and B are kept; the empty
            ' piece and a lone "[" are dropped.
            itms = itm.Split("]"c)
            lst_in = New List(Of String)
            For j = 0 To itms.GetUpperBound(0)
                itm = itms(j)
                If itm.Length > 1 AndAlso itm.StartsWith("[") Then
                    lst_in.Add(itm.Substring(1))
                End If
            Next
            time_in = drShrt(dr, "Time_In")
            time_out = drShrt(dr, "Time_Out")
            ary_in = Elapsed_Time(time_in, time_out)

            ' One share per name, in the same order as lst_in, so etms(j) belongs to lst_in(j).
            etms = Split_Time(ary_in, lst_in.Count)

            time_out = lst_in.Count - 1
            For j = 0 To time_out
                itm = lst_in(j)
                ary_in = lst.IndexOf(itm)
                If ary_in = -1 Then
                    lst.Add(itm)
                    ary_in = lst.Count - 1
                    ' studs and elapsed start with indexes 0 to 100 and grow by another 100
                    ' whenever a new name's index passes the current upper bound.
                    If ary_in > mx Then
                        mx += incr
                        ReDim Preserve studs(mx), elapsed(mx)
                    End If
                End If
                studs(ary_in) += 1 : elapsed(ary_in) += etms(j)
            Next
            cnt += 1
            ReportData.callingForm.Progress = cnt
        End While
        mx = lst.Count - 1
        Dim otms(mx) As String, osrt(mx) As Integer
        For j = 0 To mx
            itm = lst(j)
            otms(j) = itm
        Next
        ' The copy below indexes studs and elapsed by osrt(j), so osrt must hold each sorted
        ' name's original position in lst.
        Call Sort_strs(otms, osrt)
        ReDim tot_studs(mx), tot_mins(mx) : lst = New List(Of String)
        For j = 0 To mx
            lst.Add(otms(j))
            tot_studs(j) = studs(osrt(j))
            tot_mins(j) = elapsed(osrt(j))
        Next
    End Sub

    ''' <summary>
    ''' Splits minuts into itms parts, each at least 1. With two parts, 45 gives 22 and 23. With
    ''' zero parts the collection is empty.
    ''' </summary>
    Private Function Split_Time(minuts As Integer, itms As Integer) As Collection(Of Integer)
        Dim i, mins, tot As Integer
        Dim avg As Double
        Dim rslt As New Collection(Of Integer)

        minuts = Math.Abs(minuts)
        itms = Math.Abs(itms)
        Select Case itms
            Case 1
                rslt.Add(minuts)
            Case 2
                i = minuts \ 2
                If i < 1 Then i = 1
                rslt.Add(i)
                i = minuts - i
                If i < 1 Then i = 1
                rslt.Add(i)
            Case 0
            Case Else
                avg = minuts / itms
                tot = 0
                ' Each part except the last is the rounded running share avg*i minus what is
                ' already handed out, so rounding errors don't build up. The last part takes the
                ' remainder, so the parts add up to minuts unless the minimum of 1 forces them
                ' higher.
                For i = 1 To itms
                    If i = itms Then
                        mins = minuts - tot
                        If mins < 1 Then mins = 1
                        rslt.Add(mins)
                    Else
                        mins = CInt(RoundNum(avg * i, 1) - tot)
                        If mins < 1 Then mins = 1
                        tot += mins
                        rslt.Add(mins)
                    End If
                Next
        End Select
        Return rslt
    End Function
#End Region

#Region "Med Codes"
    ''' <summary>
    ''' Expects rows with the same Spec_Code next to each other. Each run of equal codes becomes one
    ''' entry holding its row count and summed elapsed minutes. Entries keep the reader's order and
    ''' are not sorted.
    ''' </summary>
    Private Sub proc_Med_Codes(ByRef dr As SqlClient.SqlDataReader)
        Dim itm_cnt As Integer = -2, tot_itms As Integer = -1, itm_nbr As Integer = -1
        Dim tots As Integer = 0, cur_tot As Integer = 0, cnt As Integer = 0
        Dim itm As String = ""

        While dr.Read
            ' itm_cnt of -2 marks the first row, which only records the starting code.
            If itm_cnt = -2 Then
                itm_cnt = -1
                itm_nbr = CInt(drStr(dr, "Spec_Code"))
            ElseIf itm_nbr <> CInt(drStr(dr, "Spec_Code")) Then
                itm_cnt += 1
                ' Flushes the finished group. itm still holds the label built from that group's
                ' last row because it is rebuilt only after this step.
                lst.Add(itm)
                If itm_cnt > tot_itms Then
                    tot_itms += 100
                    ReDim Preserve tot_studs(tot_itms), tot_mins(tot_itms)
                End If
                tot_studs(itm_cnt) = tots : tot_mins(itm_cnt) = cur_tot
                tots = 0 : cur_tot = 0
                itm_nbr = CInt(drStr(dr, "Spec_Code"))
            End If
            tots += 1
            cur_tot += Elapsed_Time(drShrt(dr, "Time_In"), drShrt(dr, "Time_Out"))
            itm = itm_nbr.ToString & " - " & drStr(dr, "Descrip")
            cnt += 1 : ReportData.callingForm.Progress = cnt
        End While
        ' The final group is never followed by a code change, so it is flushed here. If the reader
        ' had no rows, tots is 0 and nothing is added.
        If tots > 0 Then
            itm_cnt += 1
            lst.Add(itm)
            If itm_cnt > tot_itms Then
                tot_itms += 100
                ReDim Preserve tot_studs(tot_itms), tot_mins(tot_itms)
            End If
            tot_studs(itm_cnt) = tots : tot_mins(itm_cnt) = cur_tot
        End If
    End Sub
#End Region


End Class
