' Builds an allergy subreport from alert records, using the SQL passed in the Tag. ReportStart
' loads the alerts and drops non-allergies, alerts outside the chosen time frame and confidential
' notes. It then sets RecordCount to the number of detail rows to print. Detail_Format prints one
' row per remaining note, or one row for an alert with no notes, and walks the filtered collection
' with two static counters. isInTimeFrame supplies the end-date test, using the start date stored
' in schlStart.
Option Explicit On
Option Strict On


Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Public Class RptSubAllergy
    Private schlStart As Date

	Private Sub RptSubAllergy_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Dim sSQL As String = Me.Tag.ToString()
        Dim rx As Integer
        Dim i As Integer
        Dim j As Integer
        Dim genAlrt As AlertGeneral

        Dim rptOpt As Integer = 0
        Dim filtOpt As Integer = 0

        If Me.UserData Is Nothing Then
            rptOpt = 0
        ElseIf Not String.IsNullOrEmpty(Me.UserData.ToString()) Then
            rptOpt = SharedFns.ParseInt(Me.UserData.ToString(), 0)
        Else
            rptOpt = 0
        End If

        ' UserData packs two options: a value of 12 gives filtOpt 1 and rptOpt 2.
        filtOpt = rptOpt \ 10
        rptOpt = rptOpt Mod 10

        schlStart = SharedFns.Get_RecentStartDate()

        rpt_genAlrtz = New AlertGenerals

        sSQL = sSQL.Trim & " Order By AlertAllergy"

        rx = rpt_genAlrtz.Load_col(sSQL)

        i = 0

        ' The loop runs backward so that RemoveAt does not shift entries that are still to be
        ' visited.
        For j = rpt_genAlrtz.Count - 1 To 0 Step -1

            genAlrt = rpt_genAlrtz(j)

			If genAlrt.isAllergy AndAlso isInTimeFrame(filtOpt, genAlrt.EndDate) Then
				' i counts printed rows: one for an alert without notes, plus one for each kept
				' non-confidential note, matching the rows Detail_Format emits.
				If genAlrt.Notes.Count = 0 Then
					i += 1
                ElseIf genAlrt.Notes.areAllConfidential Then
                    Label1.Text = "Allergies*"
                    rpt_genAlrtz.RemoveAt(j)
                Else
                    For rx = genAlrt.Notes.Count - 1 To 0 Step -1
                        If genAlrt.Notes(rx).Confidential Then
                            genAlrt.Notes.RemoveAt(rx)
                            Label1.Text = "Allergies*"
                        Else
                            i += 1
                        End If
                    Next
                End If
            Else
                rpt_genAlrtz.RemoveAt(j)
            End If

            genAlrt = Nothing

        Next

        Me.RecordCount = i

        If naTrace = True Then Logit.LogMulti("RptSubAllergy:Start" _
    & " - Selection='" & sSQL & "'" _
    & "; Count=" & i.ToString)

        If i > 0 Then
            Update_RevTbl(rpt_genAlrtz(0).Student_Key, -72,
                          CType(-1, Short), Me.ReportData)
        Else
            ' With nothing to print, pushing CurrentIndex past RecordCount and zeroing the height
            ' suppresses the detail section.
            Me.CurrentIndex = Me.RecordCount + 1
            Me.Detail.Height = 0
        End If

    End Sub

#Region "Detail"

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' These statics keep their values between calls and between report runs, so they reset
        ' once flgsRow runs past the collection. For example, alert A with two notes and alert B
        ' with none give (0,0), (0,1), (1,0), which is three rows.
        Static flgsRow As Integer = 0
        Static flgsInx As Integer = 0

        Dim genAlrt As AlertGeneral
        Dim sData As String

        Try
            If Me.CurrentIndex >= Me.RecordCount Then Exit Sub

            If rpt_genAlrtz.Count <= flgsRow Then
                flgsRow = 0
                flgsInx = 0
            End If

            genAlrt = rpt_genAlrtz(flgsRow)
            Me.lbl_Name.Text = genAlrt.AlertAllergy

            If (genAlrt.Notes IsNot Nothing) AndAlso (genAlrt.Notes.Count > flgsInx) Then
                ' show Date of Entry of the current note
                '      start - [note]
                ' else no note to show
                '      start - [No notes]
                If genAlrt.Notes(flgsInx).DateOfEntry > #1/3/1900# Then
                    sData = genAlrt.Notes(flgsInx).DateOfEntry.ToString("M/d/yy") & " "
                ElseIf genAlrt.StartDate > #1/3/1900# Then
                    sData = genAlrt.StartDate.ToString("M/d/yy") & " "
                Else
                    sData = " "
                End If
                If genAlrt.EndDate > #1/3/1900# Then
                    sData = sData & "- " & genAlrt.EndDate.ToString("M/d/yy") & " "
                End If
                If genAlrt.Notes(flgsInx).Notes.Trim.Length > 0 Then
                    sData = sData & RemoveStarredText(genAlrt.Notes(flgsInx).Notes).Trim
                End If
            Else
                If genAlrt.StartDate > #1/3/1900# Then
                    sData = genAlrt.StartDate.ToString("M/d/yy") & " "
                Else
                    sData = " "
                End If
                If genAlrt.EndDate > #1/3/1900# Then
                    sData = sData & "- " & genAlrt.EndDate.ToString("M/d/yy") & " "
                End If
                sData = sData & "[No notes]"
            End If

            Me.txt_Descrip.Text = sData

            ' Moves to the next note of the same alert, or else to the first note of the next
            ' alert.
            If (genAlrt.Notes IsNot Nothing) AndAlso (genAlrt.Notes.Count - 1 > flgsInx) Then
                flgsInx += 1
            Else
                flgsRow += 1
                flgsInx = 0
            End If

            genAlrt = Nothing

        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptSubAllergy:Format")
        End Try

    End Sub

#End Region

	Private Function isInTimeFrame(timFram As Integer, endDat As Date) As Boolean
		Dim rtnVal As Boolean = True

		' Option 0 keeps alerts with no end date or an end date of today or later. Option 1
		' compares against schlStart instead. Any other value keeps everything.
		If timFram = 0 Then
			rtnVal = endDat < #1/3/1900# OrElse endDat >= Date.Today
		ElseIf timFram = 1 Then
			rtnVal = endDat < #1/3/1900# OrElse endDat >= schlStart
		Else
            rtnVal = True
        End If

		Return rtnVal
	End Function

End Class
