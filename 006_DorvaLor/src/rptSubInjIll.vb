' Prints a student's non-confidential health history notes as a subreport. At report start it
' loads the alerts for the selection string in Tag. It drops alerts that are not health history,
' removes confidential notes, and sets RecordCount to the number of notes left. Detail_Format then
' walks the kept alerts and their notes with two static cursors, printing one note per detail
' pass. When no notes remain, the detail band is collapsed and every pass exits early.
Imports DDCssLib
Imports System.Drawing.Drawing2D

Public Class RptSubInjIll
    Inherits NABaseSubRpt
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub RptSubInjIll_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' Tag holds the selection passed to Load_col, so it must be set before the report starts.
        Dim reselect As String = Me.Tag.ToString

        rpt_genAlrtz = New NAV4_DBAcc.AlertGenerals
        Dim genAlrt As NAV4_DBAcc.AlertGeneral
        Dim k As Integer, mvCntr As Integer = 0

        k = rpt_genAlrtz.Load_col(reselect)

        mvCntr = 0

        ' The loop walks backward so that RemoveAt does not shift the indexes still to be visited.
        For k = rpt_genAlrtz.Count - 1 To 0 Step -1

            genAlrt = rpt_genAlrtz.Item(k)

            If genAlrt.isHealthHist Then
                For x As Integer = genAlrt.Notes.Count - 1 To 0 Step -1
                    If genAlrt.Notes(x).Confidential Then
                        genAlrt.Notes.RemoveAt(x)
                        ' The asterisk on the heading shows that at least one confidential note
                        ' was left out.
                        Label1.Text = "Health History*"
                    Else

                        mvCntr += 1 'Count only unconfidential notes
                    End If

                Next
                'if we removed all of the notes then we arent going to print the category level either
                If genAlrt.Notes.Count = 0 Then
                    rpt_genAlrtz.RemoveAt(k)
                End If
            Else
                'Not health History remove from list
                rpt_genAlrtz.RemoveAt(k)
            End If

            genAlrt = Nothing
        Next


        ' RecordCount counts notes, not alerts, because Detail_Format prints one note per pass.
        Me.RecordCount = mvCntr

        If naTrace Then Logit.LogMulti("RptSubInjIll:Start" & " - Selection='" & reselect & "'; Count=" & mvCntr.ToString)

        If mvCntr > 0 Then
            ' A positive count means at least one alert kept a note, so Item(0) exists.
            Share_Rpts.Update_RevTbl(rpt_genAlrtz.Item(0).Student_Key, -73, CShort(-1), ReportData)
        Else
            ' Setting CurrentIndex past RecordCount makes Detail_Format exit at once.
            Me.CurrentIndex = (Me.RecordCount + 1)
            Me.Detail.Height = 0
        End If

    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Static locals keep their values across calls, so the alert and note cursors carry over
        ' from one detail pass to the next.
        Static CurrentRow As Integer = 0
        Static CurNtIdx As Integer = 0

        Try
            If Me.CurrentIndex >= RecordCount Then
                Exit Sub
            End If

            ' The cursors go back to the first alert once they move past the last one.
            If rpt_genAlrtz.Count <= CurrentRow Then
                CurrentRow = 0
                CurNtIdx = 0
            End If

            With rpt_genAlrtz.Item(CurrentRow)

                ' Dates before 1/3/1900 are treated as unset and print blank.
                If .StartDate < #1/3/1900# Then
                    lbl_From.Text = ""
                Else
                    lbl_From.Text = .StartDate.ToString("M/dd/yy")
                End If

                If .EndDate < #1/3/1900# Then
                    lbl_To.Text = ""
                Else
                    lbl_To.Text = .EndDate.ToString("M/dd/yy")
                End If

                Dim dtEntered As String
                If .Notes(CurNtIdx).DateOfEntry > #1/3/1900# Then
                    dtEntered = .Notes(CurNtIdx).DateOfEntry.ToString("M/d/yy") & " "
                Else
                    dtEntered = " "
                End If

                txt_Descrip.Text = dtEntered & Share_Rpts.RemoveStarredText(.Notes(CurNtIdx).Notes.Trim).Trim

                ' For example, with 3 notes CurNtIdx goes 0, 1, 2, and then CurrentRow advances
                ' while CurNtIdx resets to 0.
                If .Notes.Count - 1 > CurNtIdx Then
                    CurNtIdx += 1
                Else
                    CurrentRow += 1
                    CurNtIdx = 0
                End If


            End With


        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptSubInjIll:Format")
        End Try
    End Sub

End Class
