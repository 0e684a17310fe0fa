' Builds a subreport that lists acanthosis screenings, one detail row per screening record. At
' report start it takes the shared screening query, forces a filter on the Acanthosis screening
' type, loads and de-duplicates the records, and cancels when none remain. For each row,
' Detail_Format reads the record at CurrentIndex and loads its student. It then fills the name or
' screener, disposition, date, degree, condition, result and notes fields, adding height, weight
' and a blood-pressure assessment when ExtraInfo carries them. The Students collection is created
' at start and reused for every row, so ReportStart must have run before any row is formatted.
Option Compare Text

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports GrapeCity.ActiveReports
Imports DorvaLor.RptStuf

Public Class RptAcanthosisDtl
    Inherits NABaseSubRpt

    Private Scrns As Screenings
    Private stdnts As Students
    ''' <summary>
    ''' When true, the first column shows the student's name instead of the screener, and the
    ''' Update_RevTbl call at start is skipped.
    ''' </summary>
    Private useStudName As Boolean = False

    Public Property UseStudentName() As Boolean
        Get
            Return useStudName
        End Get
        Set(ByVal value As Boolean)
            useStudName = value
        End Set
    End Property

    ' Primary report initialization
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub RptAcanthosisDtl_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim parInfo As String = Tag.ToString

        Share_Rpts.Table_Abbr("Screenings")
        Scrns = New Screenings

        If Me.ReportData Is Nothing Then
            ' can't run reports - shouldn't ever happen.
            Cancel()
            Exit Sub
        End If

        Dim sql As String, iWhr As Integer
        sql = RptStuf.AdjustSQL4Scrns(Me, "Acanthosis")

        ' Adds the type filter to the query. If a Where exists, the filter goes right after the
        ' six characters of "Where ", so "Where School_No = 5" becomes "Where (Screening_Type =
        ' 'Acanthosis') And School_No = 5". With no Where, a new one goes before Order By, or at
        ' the end if there is no Order By.
        iWhr = sql.IndexOf("Where ", StringComparison.CurrentCultureIgnoreCase)
        If iWhr = -1 Then
            iWhr = sql.IndexOf("Order By ", StringComparison.CurrentCultureIgnoreCase)
            If iWhr > -1 Then
                sql = sql.Insert(iWhr, "Where Screening_Type = 'Acanthosis' ")
            Else
                sql = sql & " Where Screening_Type = 'Acanthosis'"
            End If
        Else
            sql = sql.Insert(iWhr + 6, "(Screening_Type = 'Acanthosis') And ")
        End If

        RecordCount = Scrns.Load_col(sql)

        Scrns.RemoveDups()
        ' Load_col's count is replaced here because rows are indexed against the de-duplicated
        ' collection.
        RecordCount = Scrns.Count

        If naTrace Then Logit.LogMulti("RptAcanthosisDtl:Start - Selection='" & parInfo & "'; Count=" & RecordCount.ToString)
        If RecordCount > 0 Then
            stdnts = New Students
            If useStudName Then
                Me.Label8.Text = "Name"
            Else
                ' In screener mode, the first screening's student key and school number are passed
                ' to Update_RevTbl with ReportData.
                Share_Rpts.Update_RevTbl(Scrns(0).Student_Key, -15, Scrns(0).School_No, ReportData)
            End If
        Else
            ' With nothing to print the report cancels, and InitAllUsers is never reached.
            Cancel()
            Exit Sub
        End If

        Share_Rpts.InitAllUsers()
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        Try
            ' Formats only while CurrentIndex is inside the loaded collection.
            If CurrentIndex < RecordCount Then
                Dim ss As String, tStr As String, sTemp As String
                Dim iTmp As Integer
                Dim dt As Screening = Scrns(CurrentIndex)

                ' Reloads only this screening's student. In name mode, anything other than exactly
                ' one match prints "[Unknown]".
                stdnts.Clear()
                stdnts.Load_col("Student_Key = " & dt.Student_Key.ToString, False)

                If UseStudentName Then
                    If 1 = stdnts.Count Then
                        ss = stdnts(0).FullName(False)
                    Else
                        ss = "[Unknown]"
                    End If
                ElseIf Scrns(CurrentIndex).Administered_By.Trim.Length = 0 Then
                    ' nothing is OK.
                    ss = ""
                Else
                    ' Administered By..
                    If stdnts.Count > 0 Then
                        ' Uses the student's school when found and falls back to the screening's
                        ' own school otherwise.
                        ss = Share_Rpts.Get_Screener_Name(Scrns(CurrentIndex), stdnts(0).School_No, True)
                    Else
                        ss = Share_Rpts.Get_Screener_Name(Scrns(CurrentIndex), dt.School_No, True)
                    End If
                End If
                txt_By.Text = ss

                ' Joins the disposition parts with "/ ", so a completed, referred screening shows
                ' "Complete/ Referred".
                ss = ""
                If dt.Completed Then
                    If ss.Length > 0 Then ss &= "/ "
                    ss &= "Complete"
                End If
                If dt.Referred Then
                    If ss.Length > 0 Then ss &= "/ "
                    ss &= "Referred"
                End If
                If dt.Under_Care.Trim.Length > 0 Then
                    If ss.Length > 0 Then ss &= "/ "
                    ss &= dt.Under_Care
                    ' Extends the stored "Ref. Not Exa" to "Ref. Not Exam".
                    If dt.Under_Care = "Ref. Not Exa" Then ss &= "m"
                End If
                txt_Disp.Text = ss

                ' Dates earlier than this cutoff are treated as unset and left blank.
                If dt.Screening_Date < #1/3/1900# Then
                    lbl_Date.Text = ""
                Else
                    lbl_Date.Text = dt.Screening_Date.ToString("M/dd/yy")
                End If

                tStr = dt.Screening_Value.Trim
                ' Under Option Compare Text, "p" also matches. A blank value or "0" prints "None",
                ' and anything else prints as stored.
                If tStr = "P" Then
                    lbl_Degree.Text = "Present"
                ElseIf tStr = "" OrElse tStr = "0" Then
                    lbl_Degree.Text = "None"
                Else
                    lbl_Degree.Text = dt.Screening_Value.Trim
                End If

                ss = dt.Condition.Trim
                sTemp = dt.ExtraInfo.Trim
                ' ExtraInfo is split at the first "|". With "A|B", "A" is appended to Condition
                ' after a dash, and "B" becomes the height/weight text. The added space keeps
                ' Substring valid when the bar is last.
                iTmp = sTemp.IndexOf("|"c)
                If iTmp > -1 Then
                    tStr = (sTemp & " ").Substring(iTmp + 1).Trim
                    sTemp = sTemp.Substring(0, iTmp)
                Else
                    tStr = ""
                End If
                If ss.Length > 0 And sTemp.Length > 0 Then
                    ss &= "- " & sTemp
                ElseIf sTemp.Length > 0 Then
                    ss = sTemp
                End If
                txt_BP.Text = ss

                lbl_Result.Text = dt.Result.Trim

                If tStr.Length > 0 Then
                    Dim ht As Double = 0
                    Dim wt As Double = 0

                    Share_Rpts.HtWtParse(tStr, ht, wt)
                    sTemp = ""
                    ' Height and weight are printed, and blood pressure is assessed, only when the
                    ' parsed height exceeds 24.
                    If ht > 24 Then
                        sTemp = "Height: " & ht.ToString("#0.##") & "  Weight: " & wt.ToString("##0.##")
                        If dt.Condition.Trim.Length > 0 Then
                            Dim bpStr As String = ""
                            Dim BPDiasystolic As Integer
                            Dim BPSystolic As Integer
                            Dim BPi As Integer

                            If BP_Assess Is Nothing Then BP_Assess = New BloodPressures
                            BP_Parse(dt.Condition, bpStr, tStr)
                            ' The leading "0" makes an empty reading parse as 0.
                            BPSystolic = ParseInt("0" & bpStr, 0)
                            BPDiasystolic = ParseInt("0" & tStr, 0)
                            ' A second reading after the dash is averaged with the first using
                            ' integer division. For example, systolic 120 and 125 gives 122.
                            iTmp = ss.IndexOf("-"c)
                            If iTmp > -1 Then
                                ss = (ss & " ").Substring(iTmp + 1).Trim
                                If ss.Length > 0 Then
                                    BP_Parse(ss, bpStr, tStr)
                                    BPSystolic = (BPSystolic + ParseInt("0" & bpStr, 0)) \ 2
                                    BPDiasystolic = (BPDiasystolic + ParseInt("0" & tStr, 0)) \ 2
                                End If
                            End If
                            ' Age is computed at the screening date from the student loaded above.
                            ' Any exception here is handled by the Catch below.
                            BPi = BP_Assess.Assessment_Percentiles(stdnts(0).Gender, CShort(Calc_Age(stdnts(0).Date_of_Birth, dt.Screening_Date)), ht, BPSystolic, BPDiasystolic)
                            sTemp &= CRLF & "BP Assessment: " & BP_Assess.Assessment_Text(BPi)
                        End If
                    End If

                    ' Notes, with starred text removed, go on their own line after the
                    ' measurements.
                    ss = Share_Rpts.RemoveStarredText(dt.Notes).Trim
                    If ss.Length > 0 Then
                        If sTemp.Length > 0 Then sTemp &= CRLF
                        sTemp &= ss
                    End If
                Else
                    sTemp = Share_Rpts.RemoveStarredText(dt.Notes).Trim
                End If
                txt_Notes.Text = sTemp
                dt = Nothing
            End If

        Catch ex As Exception
            ' Errors are passed to Err_Hndler along with the report's cancel state, so one bad row
            ' does not propagate out of the format event.
            Err_Hndler(ex, ReportData.UserCancelled, "RptAcanthosisDtl:Detail")
        End Try
    End Sub

End Class
