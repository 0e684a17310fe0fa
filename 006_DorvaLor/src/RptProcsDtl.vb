' Prints one detail band per row of the shared list RptStuf.rpt_vprocs, with the field cnt shared
' by FetchData and Detail_Format as the current row index. ReportStart first checks whether the
' rows carry different revision numbers. When they do, each band also gathers every later row with
' the same Proc_No into its text fields and then removes those rows from the shared list, so
' FetchData's end check sees the shrunken list.
Imports NAV4_DBAcc

Public Class RptProcsDtl
    Private cnt As Integer = -1
    Private stdnts As Students
    Private hasMultRevs As Boolean = False

    Private Sub RptProcsDtl_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ReportStart
        stdnts = New Students
        ' The student is loaded from the first row's Student_Key, and only when there is at least
        ' one row.
        If RptStuf.rpt_vprocs.Count > 0 Then stdnts.Load_col("Student_Key = " & RptStuf.rpt_vprocs(0).Student_Key.ToString, False)

        'See if the visit_procs have multiple revisions
        For i = 1 To RptStuf.rpt_vprocs.Count - 1
            If RptStuf.rpt_vprocs(0).Revision_No <> RptStuf.rpt_vprocs(i).Revision_No Then
                hasMultRevs = True
                Exit For
            End If
        Next
    End Sub

    Private Sub RptProcsDtl_FetchData(ByVal sender As Object, ByVal eArgs As GrapeCity.ActiveReports.SectionReport.FetchEventArgs) Handles MyBase.FetchData
        Try
            ' cnt starts at -1, so the first fetch reads row 0; resetting it at EOF lets a rerun
            ' start over.
            cnt += 1
            If cnt >= RptStuf.rpt_vprocs.Count Then
                eArgs.EOF = True 'Done with all the records there are
                cnt = -1
            Else
                eArgs.EOF = False 'Another record found
            End If
        Catch ex As Exception
            Err_Hndler(ex, False, "RptProcsDtl:FetchData")
        End Try
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        Dim tmpcnt As Integer = cnt
        Try
            If cnt < 0 OrElse cnt >= RptStuf.rpt_vprocs.Count Then Exit Sub
            ' Without multiple revisions tmpcnt stays equal to cnt, so the loop below handles only
            ' the current row.
            If hasMultRevs Then tmpcnt = RptStuf.rpt_vprocs.Count - 1
            Dim curProc As Integer
            Dim i As Integer
            Dim txt As String
            Dim tnlProcs As New List(Of Integer) 'List of indexes of procs with the same proc_no
            Dim tnlProc As New List(Of TxtNum)
            Dim tnlStart As New List(Of TxtNum)
            Dim tnlEnd As New List(Of TxtNum)
            Dim tnlAdmin As New List(Of TxtNum)
            Dim tnlNotes As New List(Of TxtNum)
            'Load the same procedure on multiple lines
            curProc = RptStuf.rpt_vprocs(cnt).Proc_No
            For i = cnt To tmpcnt
                If curProc = RptStuf.rpt_vprocs(i).Proc_No Then
                    With RptStuf.rpt_vprocs(i)
                        txt = Get_Proc_Name(.Proc_No).Trim
                        If txt.Length = 0 Then txt = "[Proc not found]"
                        tnlProc.Add(New TxtNum(txt, .Revision_No))
                        tnlStart.Add(New TxtNum(FmtTime(.Proc_Start), .Revision_No))
                        tnlEnd.Add(New TxtNum(FmtTime(.Proc_End), .Revision_No))
                        tnlAdmin.Add(New TxtNum(RptStuf.All_Users.Find_Rec_Anywhere(-1, .Administer_By).User_Name, .Revision_No))
                        tnlNotes.Add(New TxtNum(RemoveStarredText(.Notes).Trim, .Revision_No))
                        ' The current row is shown in place, so only later matching rows are
                        ' queued for removal.
                        If i <> cnt Then tnlProcs.Add(i) 'Save index value, not the value
                    End With

                    txt_Proc.Text = Share_Rpts.fmt_TN_Lst(tnlProc, hasMultRevs)
                    txt_StartTime.Text = Share_Rpts.fmt_TN_Lst(tnlStart, hasMultRevs)
                    txt_EndTime.Text = Share_Rpts.fmt_TN_Lst(tnlEnd, hasMultRevs)
                    txt_Performer.Text = Share_Rpts.fmt_TN_Lst(tnlAdmin, hasMultRevs)
                    txt_Notes.Text = Share_Rpts.fmt_TN_Lst(tnlNotes, hasMultRevs)
                End If
            Next
            'Remove the remeaining records of the same procedure
            For i = tnlProcs.Count - 1 To 0 Step -1
                RptStuf.rpt_vprocs.RemoveAt(tnlProcs(i))
            Next
            'If we are on the last item then don't show the line
            Lin_Proc.Visible = (cnt <> RptStuf.rpt_vprocs.Count - 1)
        Catch ex As Exception
            Err_Hndler(ex, False, "RptProcsDtl:Format")
        End Try
    End Sub
End Class
