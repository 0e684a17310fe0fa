' Builds a subreport of alerts. ReportStart loads the alert collection from the selection in Tag,
' filters it, and counts the lines to print. Detail_Format then walks that collection one note at
' a time to fill each detail row. The two handlers share rpt_genAlrtz, RecordCount and the title
' labels, so ReportStart must run first. IsCommentRpt picks whether comment or non-comment alerts
' are kept, and the tens digit of UserData picks the time frame tested by isInTimeFrame.
Option Compare Text
Option Strict On
Option Explicit On

Imports System.Math
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports System.Drawing.Printing


Public Class RptSubAlerts

    ''' <summary>
    ''' When True, only alerts flagged as comments are kept; when False, only non-comment alerts are
    ''' kept.
    ''' </summary>
    Private lclIsCommentRpt As Boolean = False
    ''' <summary>
    ''' Start of the school year, read once in ReportStart and used by isInTimeFrame for time frame
    ''' 1.
    ''' </summary>
    Private schlStart As Date

    Public Property IsCommentRpt As Boolean
        Get
            Return lclIsCommentRpt
        End Get
        Set(value As Boolean)
            lclIsCommentRpt = value
        End Set
    End Property

    Private Sub RptSubAlerts_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim SelStr As String = Me.Tag.ToString
        Dim Indx As Integer
        Dim Indx2 As Integer
        Dim timFrame As Integer = 0
        Dim Strt As Integer = 0
        If (Me.UserData Is Nothing) Then
            timFrame = 0
        ElseIf (Not String.IsNullOrEmpty(Me.UserData.ToString)) Then
            timFrame = ParseInt(Me.UserData.ToString, 0)
        Else
            timFrame = 0
        End If
        ' The tens digit of UserData is the time frame passed to isInTimeFrame. For example,
        ' UserData "12" gives Strt 1 (since school start) and timFrame 2. Missing or empty
        ' UserData gives 0, which keeps current alerts only.
        Strt = timFrame \ 10
        timFrame = timFrame Mod 10

        schlStart = Get_RecentStartDate()

        Me.Label1.Text = "Alerts"

        Dim CurAnecdote As AlertGeneral
        Dim Cnt As Integer = 0

        rpt_genAlrtz = New AlertGenerals
        SelStr = SelStr.Trim & " Order By AlertAllergy"

        Indx = rpt_genAlrtz.Load_col(SelStr)
        If (Indx > 0) Then
            For Indx = rpt_genAlrtz.Count - 1 To 0 Step -1 'Backwards so as not to affect Count().
                CurAnecdote = rpt_genAlrtz(Indx)
                ' Allergies and health history are dropped. So are alerts whose comment flag
                ' differs from IsCommentRpt or whose end date falls outside the chosen time frame.
                If (CurAnecdote.isAllergy OrElse CurAnecdote.isHealthHist OrElse
                    CurAnecdote.isComment <> lclIsCommentRpt OrElse
                        Not isInTimeFrame(Strt, CurAnecdote.EndDate)) Then
                    rpt_genAlrtz.RemoveAt(Indx)
                Else
                    ' Cnt counts the detail rows to print: one for an alert with no notes,
                    ' otherwise one per non-confidential note. For example, an alert with three
                    ' notes, one of them confidential, adds 2.
                    If (CurAnecdote.Notes.Count = 0) Then
                        Cnt += 1
                    Else
                        ' An alert whose notes are all confidential is removed entirely, and the
                        ' asterisk in the title shows that something was hidden.
                        If (CurAnecdote.Notes.areAllConfidential()) Then
                            Me.Label1.Text = "Alerts*"
                            rpt_genAlrtz.RemoveAt(Indx) 'don't show
                        Else
                            For Indx2 = CurAnecdote.Notes.Count - 1 To 0 Step -1
                                If (rpt_genAlrtz(Indx).Notes(Indx2).Confidential) Then
                                    rpt_genAlrtz(Indx).Notes.RemoveAt(Indx2)
                                    Me.Label1.Text = "Alerts*"
                                Else
                                    Cnt += 1
                                End If
                            Next
                        End If
                    End If
                End If
                CurAnecdote = Nothing
            Next Indx
            ' After filtering, Indx holds the number of alerts left, which the trace reports and
            ' which decides whether the report has rows.
            Indx = rpt_genAlrtz.Count
        End If
        Me.RecordCount = Cnt

        If (naTrace) Then
            Logit.LogMulti("RptSubAlerts:Start - Selection='" & SelStr & "'; Count=" & Indx.ToString)
        End If

        If (Indx > 0) Then
            Update_RevTbl(rpt_genAlrtz(0).Student_Key, -71, -1, Me.ReportData)
        Else
            ' With nothing to show, the current index is pushed past RecordCount and the detail is
            ' collapsed, so Detail_Format exits at once.
            Me.CurrentIndex = Me.RecordCount + 1
            Me.Detail.Height = 0
        End If
        ' Label2 is blanked unless something confidential was hidden.
        If (Me.Label1.Text = "Alerts") Then Me.Label2.Text = ""

    End Sub
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim DteStr As String = ""
        ' These counters keep their values between Format calls and point at the alert and note to
        ' print next.
        Static nxtRecNum As Integer = 0
        Static nxtNoteNum As Integer = 0

        Try
            If (Me.CurrentIndex >= Me.RecordCount) Then Exit Sub

            ' Past the last alert, both counters go back to zero, so formatting restarts at the
            ' first alert.
            If (rpt_genAlrtz.Count <= nxtRecNum) Then
                nxtRecNum = 0
                nxtNoteNum = 0
            End If
            Dim rec As AlertGeneral = rpt_genAlrtz(nxtRecNum)

            'Lets Build the Text String... 
            If (rec.Notes Is Nothing OrElse (rec.Notes.Count > nxtNoteNum AndAlso rec.Notes(nxtNoteNum).Confidential)) Then
                ' A missing notes collection or a confidential note prints the section without
                ' moving to the next record and leaves the description blank.
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
            Else
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

                If (rec.AlertAllergy.Trim.Length > 0) Then
                    Txt_Alert.Text = rec.AlertAllergy
                Else
                    Txt_Alert.Text = ""
                End If
                If (rec.Notes.Count > nxtNoteNum) Then
                    ' Dates not after 1/3/1900 count as unset. The note's entry date is used
                    ' first, then the alert's start date.
                    If (rec.Notes(nxtNoteNum).DateOfEntry > #1/3/1900#) Then
                        DteStr = rec.Notes(nxtNoteNum).DateOfEntry.ToString("M/d/yy") & " "
                    ElseIf (rec.StartDate > #1/3/1900#) Then
                        DteStr = rec.StartDate.ToString("M/d/yy") & " "
                    Else
                        DteStr = " "
                    End If
                    If (rec.EndDate > #1/3/1900#) Then
                        DteStr &= "- " & rec.EndDate.ToString("M/d/yy") & " "
                    End If
                    If (rec.Notes(nxtNoteNum).Notes.Trim.Length > 0) Then
                        ' Starred text is stripped before display, so a line reads as start date,
                        ' "- end date", then the note text, with dates as M/d/yy.
                        DteStr &= Share_Rpts.RemoveStarredText(rec.Notes(nxtNoteNum).Notes).Trim
                    End If
                Else
                    If (rec.StartDate > #1/3/1900#) Then
                        DteStr = rec.StartDate.ToString("M/d/yy") & " "
                    Else
                        DteStr = " "
                    End If
                    If (rec.EndDate > #1/3/1900#) Then
                        DteStr &= "- " & rec.EndDate.ToString("M/d/yy") & " "
                    End If

                    DteStr &= "[No notes]"
                End If
            End If
            txt_Descrip.Text = DteStr

            ' Move to the next note of the same alert; once its notes are used up, move to the
            ' first note of the next alert.
            If (rec.Notes IsNot Nothing AndAlso rec.Notes.Count - 1 > nxtNoteNum) Then
                nxtNoteNum += 1
            Else
                nxtRecNum += 1
                nxtNoteNum = 0
            End If

            rec = Nothing

        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptSubAlerts:Format")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when an alert with this end date belongs in time frame timFram. Frame 0 keeps
    ''' alerts with no end date or ending today or later, frame 1 keeps those ending on or after
    ''' schlStart, and any other value keeps all.
    ''' </summary>
    Private Function isInTimeFrame(timFram As Integer, endDat As Date) As Boolean

        isInTimeFrame = True
        If (0 = timFram) Then
            isInTimeFrame = (endDat < #1/3/1900# OrElse endDat >= Today.Date)
        ElseIf (1 = timFram) Then  'Since School Year Started
            isInTimeFrame = (endDat < #1/3/1900# OrElse endDat >= schlStart)
        Else
            isInTimeFrame = True ' = ALL
        End If
    End Function



End Class
