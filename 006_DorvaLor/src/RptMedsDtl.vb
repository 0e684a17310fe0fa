' Feeds a section report one medication row at a time from the shared rpt_vmeds list. FetchData
' moves the cnt cursor, and Detail_Format fills the text boxes for the row it points at. When
' Report_No is set above zero before the report starts, ReportStart turns on revision mode. In
' that mode Detail_Format folds every later row with the current Med_Key into this detail and
' deletes those rows, so the list shrinks during the run.
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc

Public Class RptMedsDtl
    ''' <summary>
    ''' Cursor into rpt_vmeds; -1 means nothing has been fetched yet, so the first FetchData lands
    ''' on index 0.
    ''' </summary>
    Private cnt As Integer = -1
    Private hasMultRevs As Boolean = False
    Private rptNo As Integer = 0
    Public Property Report_No As Integer
        Get
            Return rptNo
        End Get
        Set(value As Integer)
            rptNo = value

            ' Only a flag is kept: any value below 1 becomes 0 and any other becomes 1, so 5 is
            ' stored as 1.
            If rptNo < 1 Then
                rptNo = 0
            Else
                rptNo = 1
            End If
        End Set

    End Property
    Private Sub RptMedsDtl_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
        hasMultRevs = (rptNo > 0)
    End Sub
    Private Sub RptMedsDtl_FetchData(sender As Object, eArgs As GrapeCity.ActiveReports.SectionReport.FetchEventArgs) Handles MyBase.FetchData
        Try
            cnt += 1
            ' Count is read again on each fetch because Detail_Format may have removed rows since
            ' the last one.
            If cnt >= rpt_vmeds.Count Then
                eArgs.EOF = True
                ' Resetting the cursor lets a rerun of the report start again from index 0.
                cnt = -1
            Else
                eArgs.EOF = False
            End If
        Catch ex As Exception
            Err_Hndler(ex, False, "RptMedDtl:FetchData")
        End Try
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim vs As String
        Dim limit As Integer = cnt
        Try
            If cnt >= 0 AndAlso cnt < rpt_vmeds.Count Then
                If hasMultRevs Then 'need rev #
                    ' In revision mode the scan runs to the end of the list; otherwise limit stays
                    ' at cnt and only the current row is shown.
                    limit = rpt_vmeds.Count() - 1  'let's see how many there are
                End If

                Dim i As Integer
                Dim RemLst As New List(Of Integer)
                Dim lst_Meds As New List(Of TxtNum)
                Dim lst_Strength As New List(Of TxtNum)
                Dim lst_Dosage As New List(Of TxtNum)
                Dim lst_Time As New List(Of TxtNum)
                Dim lst_Notes As New List(Of TxtNum)
                Dim tst As Integer = rpt_vmeds(cnt).Med_Key

                For i = cnt To limit
                    If tst = rpt_vmeds(i).Med_Key Then
                        With rpt_vmeds(i)
                            vs = MedsLst_All.Get_Code(.Med_Key).Trim
                            ' A Med_Key of 0 or below keeps the empty code instead of the
                            ' placeholder.
                            If vs.Length = 0 AndAlso .Med_Key > 0 Then
                                vs = "[Med not found]"
                            End If
                            lst_Meds.Add(New TxtNum(vs, CInt(.Revision_No)))

                            lst_Strength.Add(New TxtNum(.Strength, CInt(.Revision_No)))
                            lst_Dosage.Add(New TxtNum(.Dosage, CInt(.Revision_No)))
                            lst_Time.Add(New TxtNum(NAV4_DBAcc.SharedFns.FmtTime(CInt(.Med_Time)), CInt(.Revision_No)))
                            vs = RemoveStarredText(.Notes).Trim
                            lst_Notes.Add(New TxtNum(vs, CInt(.Revision_No)))

                        End With
                        If i <> cnt Then
                            RemLst.Add(i)
                        End If
                    End If
                Next

                ' Removal runs from the highest index down so lower indices stay valid; for
                ' example, keys [5,7,5] at cnt 0 collect index 2, and removing it leaves [5,7].
                For i = RemLst.Count - 1 To 0 Step -1
                    rpt_vmeds.RemoveAt(RemLst(i))
                Next

                txt_Med.Text = fmt_TN_Lst(lst_Meds, hasMultRevs)
                txt_Strength.Text = fmt_TN_Lst(lst_Strength, hasMultRevs)
                txt_Dosage.Text = fmt_TN_Lst(lst_Dosage, hasMultRevs)
                txt_Time.Text = fmt_TN_Lst(lst_Time, hasMultRevs)
                txt_Interv.Text = fmt_TN_Lst(lst_Notes, hasMultRevs)

                ' Hides the separator under the final remaining row; with [5,7] the row at cnt 1
                ' gets no line.
                If cnt = rpt_vmeds.Count - 1 Then 'remove last line if needed (not an easy thing)
                    Me.Lin_Med.Visible = False
                Else
                    Me.Lin_Med.Visible = True
                End If
            End If
        Catch ex As Exception
            Err_Hndler(ex, False, "RptMedsDtl:Format")
        End Try
    End Sub
End Class
