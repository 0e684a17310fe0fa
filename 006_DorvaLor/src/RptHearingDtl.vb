' Builds a hearing-screening detail report. At report start it narrows the screening query to
' hearing records, loads and de-duplicates them, and cancels the report when there is no report
' data or no rows. Each detail row then formats one screening. It reloads the student only when
' the student key changes, then fills the name, disposition, date, measure, result and notes.
' UseStudentName must be set before the report starts, because ReportStart reads it to pick the
' column label.
Imports NAV4_DBAcc
Public Class RptHearingDtl
    Inherits NABaseSubRpt

    Private Scrns As Screenings
    Private stdnts As Students

    ''' <summary>
    ''' False by default, so the name column shows the screener rather than the student.
    ''' </summary>
    Private useStudName As Boolean = False
    Public Property UseStudentName() As Boolean
        Get
            Return useStudName
        End Get
        Set
            useStudName = Value
        End Set
    End Property

    Private Sub RptHearingDtl_ReportStart(sender As Object, e As System.EventArgs) Handles Me.ReportStart
        Dim hdr As String = Tag.ToString()
        Share_Rpts.Table_Abbr("Screenings")
        Scrns = New Screenings()
        If (ReportData Is Nothing) Then
            Me.Cancel()
            Exit Sub
        Else
            Dim whereStr As String = RptStuf.AdjustSQL4Scrns(Me, "Hearing")
            ' Splices the hearing filter into the SQL. "Where Grade = 3 Order By X" becomes "Where
            ' (Screening_Type = 'Hearing') And Grade = 3 Order By X". With no Where but an Order
            ' By, a new Where goes before Order By. With neither, it is appended.
            Dim ky As Integer = whereStr.IndexOf("Where ", StringComparison.CurrentCultureIgnoreCase)
            If (ky = -1) Then
                ky = whereStr.IndexOf("Order By ", StringComparison.CurrentCultureIgnoreCase)
                If (ky <> -1) Then
                    whereStr = whereStr.Insert(ky, "Where Screening_Type = 'Hearing' ")
                Else
                    whereStr += " Where Screening_Type = 'Hearing'"
                End If
            Else
                whereStr = whereStr.Insert(ky + 6, "(Screening_Type = 'Hearing') And ")
            End If
            RecordCount = Scrns.Load_col(whereStr)
            Scrns.RemoveDups()
            ' Recounted after RemoveDups so RecordCount matches the rows actually printed.
            RecordCount = Scrns.Count()
            If RptStuf.naTrace Then RptStuf.Logit.LogMulti("RptHearingDtl:Start - Selection='" & hdr & "'; Count=" & RecordCount.ToString)
            If (RecordCount > 0) Then
                ' Created only when rows exist; Detail_Format uses stdnts without a Nothing check.
                stdnts = New Students
                If (useStudName) Then
                    Me.Label1.Text = "Name"
                Else
                    ' Only in screener mode, and only for the first screening's student and
                    ' school.
                    Share_Rpts.Update_RevTbl(Scrns(0).Student_Key, -12, Scrns(0).School_No, ReportData)
                End If
            Else
                Me.Cancel()
                Exit Sub
            End If
        End If
        Share_Rpts.InitAllUsers()
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Try
            If (CurrentIndex < Scrns.Count()) Then
                Dim scrnr As String
                Dim lstAdmBy As String
                Dim lstDisp As String
                Dim sc As Screening = Scrns(CurrentIndex)
                ' Acts as a one-student cache, so consecutive rows for the same student avoid a
                ' reload.
                If (stdnts.Count() <= 0 OrElse stdnts(0).Student_Key <> sc.Student_Key) Then
                    stdnts.Clear()
                    stdnts.Load_col("Student_Key = " & sc.Student_Key.ToString(), False)
                End If
                If (UseStudentName) Then
                    ' Exactly one match is required; zero or several give "[Unknown]".
                    If (1 = stdnts.Count()) Then
                        scrnr = stdnts(0).FullName
                    Else
                        scrnr = "[Unknown]"
                    End If
                Else
                    lstAdmBy = Scrns(CurrentIndex).Administered_By.Trim()
                    If (lstAdmBy.Length = 0) Then
                        scrnr = ""
                    Else
                        ' Uses the loaded student's school number when available, otherwise the
                        ' screening's own.
                        scrnr = Share_Rpts.Get_Screener_Name(Scrns(CurrentIndex), If(stdnts.Count() > 0, stdnts(0).School_No, sc.School_No), True)
                    End If
                End If
                Me.txt_By.Text = scrnr
                ' Parts are joined with "/ ", so a completed, referred screening shows "Complete/
                ' Referred".
                lstDisp = ""
                If (sc.Completed) Then
                    If (lstDisp.Length > 0) Then lstDisp = lstDisp & "/ "
                    lstDisp &= "Complete"
                End If
                If (sc.Referred) Then
                    If (lstDisp.Length > 0) Then lstDisp = lstDisp & "/ "
                    lstDisp &= "Referred"
                End If
                If (sc.Under_Care.Trim().Length > 0) Then
                    If (lstDisp.Length > 0) Then lstDisp = lstDisp & "/ "
                    lstDisp &= sc.Under_Care
                    ' The comparison ignores case; a matching Under_Care value gets a trailing
                    ' "m".
                    If (String.Compare(sc.Under_Care, "Ref. Not Exa", True) = 0) Then
                        lstDisp &= "m"
                    End If
                End If
                Me.txt_Disp.Text = lstDisp
                ' Dates before 1/3/1900 are treated as unset and shown blank.
                If (sc.Screening_Date < #1/3/1900#) Then
                    Me.lbl_Date.Text = ""
                Else
                    Me.lbl_Date.Text = sc.Screening_Date.ToString("M/dd/yy")
                End If
                Me.lbl_dbLvl.Text = sc.Screening_Measure.Replace("+", "")
                Me.lbl_Pass.Text = sc.Result
                ' Starred text is dropped from notes. ExtraInfo, with "~" turned into ";", goes on
                ' an "Audiometer(s):" line above any remaining notes.
                Dim tmp As String = Share_Rpts.RemoveStarredText(sc.Notes).Trim()
                If (sc.ExtraInfo.Length > 0) Then
                    Dim xtr As String = sc.ExtraInfo.Replace("~", ";")
                    If (tmp.Length > 0) Then
                        tmp = "Audiometer(s): " & xtr & RptStuf.CRLF & tmp
                    Else
                        tmp = "Audiometer(s): " & xtr
                    End If
                End If
                Me.txt_Notes.Text = tmp
                sc = Nothing
            End If
        Catch ex As Exception
            ' Any formatting error goes to the shared handler with the report's cancel flag.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptHearingDtl:Detail_Format")
        End Try
    End Sub


End Class
