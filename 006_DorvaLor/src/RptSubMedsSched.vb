Imports NAV4_DBAcc

Partial Public Class RptSubMedsSched
    Inherits NABaseSubRpt

    Private SchedMeds As clsSchedMeds
    Private ShowAll As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub RptSubMedsSched_DataInitialize(sender As Object, e As EventArgs) Handles MyBase.DataInitialize
        Try
            Dim DispDate As Date
            Dim sStuKeys As String
            Dim sSQL As String = ReportData.BodyText.Trim()
            ' An empty or unparseable body falls back to today.
            If sSQL.Length = 0 Then
                DispDate = Date.Today
            ElseIf IsDate(sSQL) Then
                DispDate = CDate(sSQL)
            Else
                DispDate = Date.Today
            End If
            ' ShowAll must be read before the Mod below rewrites SubReportNo. For example, 13
            ' gives ShowAll False and sort level 3, while 3 gives ShowAll True and level 3.
            ShowAll = (ReportData.SubReportNo < 10)
            ReportData.SubReportNo = CShort(ReportData.SubReportNo Mod 10)
            sSQL = RptStuf.SQL_Stmt_Get(ReportData)

            'Since the Medications are required, we will only get the ones 
            '  that have been passed from the Students Report
            '  So right now we only need to make sure there is not a _never_ 
            '  condition and is editable
            sStuKeys = RptStuf.ParseSQLNumericClause("School_No", sSQL)
            ' With no School_No clause, this keeps the key filter non-empty.
            If sStuKeys.Length = 0 Then sStuKeys = "School_No <> 999"
            Share_Rpts.InitAllUsers()

            SchedMeds = New clsSchedMeds
            SchedMeds.LoadData(DispDate, ShowAll, sStuKeys, sSQL, RptStuf.All_Users)
            RecordCount = SchedMeds.Count()

            ' Sorting is skipped for zero or one row.
            If RecordCount > 1 Then
                Dim lvl1 As Integer = ReportData.SubReportNo
                ' A tens-only value such as 10 leaves 0 after the Mod, so the first sort level is
                ' raised to 1.
                If lvl1 < 1 Then lvl1 = 1

                Dim sortSpec As String = ReportData.NameAddr
                Dim ndx As Integer = sortSpec.IndexOf("."c)
                Dim lvl2 As Integer = -1
                Dim AscDesc As Boolean
                ' NameAddr holds "level.direction". For example, "2.1" gives lvl2 = 2 and AscDesc
                ' True. Without a dot, or with the dot first, there is no second level.
                If ndx > 0 Then
                    lvl2 = SharedFns.ParseInt(sortSpec.Substring(0, ndx), -1)
                    AscDesc = (((sortSpec & " ").Substring(ndx)).Contains("1"))
                    If lvl2 < 1 Then lvl2 = -1
                Else
                    lvl2 = -1
                    AscDesc = False
                End If
                SchedMeds.SortMe(lvl1, lvl2, AscDesc)
            End If

        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptSubMedSched:ReportStart")
        End Try
    End Sub

    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim SchedMed As clsSchedMed
        Dim sVal As String
        Dim curLevel As Double

        Try
            ' If DataInitialize failed before loading, there is nothing to print.
            If SchedMeds Is Nothing Then Exit Sub
            ' Rows past the loaded count leave the controls unchanged.
            If RecordCount <= CurrentIndex Then Exit Sub
            SchedMed = SchedMeds.Item(CurrentIndex)

            'Provide default information under the Label Headings
            'Time
            sVal = SharedFns.FmtTime(SchedMed.Sched_Time)
            ' A PRN dose with no scheduled time shows "PRN".
            If sVal.Length = 0 AndAlso SchedMed.Frequency.ToUpper.Contains("PRN") Then sVal = "PRN"
            txt_SchedTime.Text = sVal

            'Student name
            txt_StudentName.Text = SchedMed.FullName

            'Default layout action for the detail section: move, next record and print
            Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

            sVal = "______"
            If SchedMed.Admin_Time = 0 OrElse SchedMed.ReasonMissed.StartsWith("-") Then
                'Is a candidate if...
                '   A scheduled time
                '   A PRN given/missed
                '   Any dose for ShowAll
                If ShowAll OrElse
                   SchedMed.Sched_Time > 0 AndAlso SchedMed.Sched_Time < 2400 OrElse
                   SchedMed.Admin_Time > 0 AndAlso SchedMed.Admin_Time < 2400 OrElse
                    Not SchedMed.Frequency.ToUpper.Contains("PRN") Then
                    If Not String.IsNullOrEmpty(SchedMed.ReasonMissed) Then
                        sVal = SchedMed.ReasonMissed
                    End If
                Else
                    ' NextRecord and PrintSection without MoveLayout mark this row as a not-given PRN. The check below relies
                    ' on this to skip the supply level and the review update.
                    Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                End If
            Else
                sVal = SharedFns.FmtTime(SchedMed.Admin_Time)
            End If
            'Gave Med time.  Or if not, reason.
            txt_TimeGiven.Text = sVal

            'Admin By initials
            txt_Gender.Text = SchedMed.Admitted_By

            'Student Grade
            sVal = SharedFns.Convert_Grade(SchedMed.Grade)
            txt_Grade.Text = sVal

            ' The widened box (3.8125 + 3 = 6.8125) covers the Strength and Dosage columns, so
            ' those are blanked.
            If SchedMed.Med_Key = -1 Then
                'User entered, display name only
                txt_Medication.Width = 3
                txt_Medication.Text = SchedMed.Med_Name
                txt_Strength.Text = ""
                txt_Dosage.Text = ""
            Else
                ' The controls are reused for every row, so the width set by a user-entered
                ' medication must be restored.
                txt_Medication.Width = 1.375!
                txt_Medication.Text = SchedMed.Med_Name
                txt_Strength.Text = SchedMed.Strength
                txt_Dosage.Text = SchedMed.Dosage
            End If

            'Default instruction
            sVal = SchedMed.Frequency
            Dim sNote As String = SchedMed.Med_Note
            If sVal.Length > 0 Then
                If sNote.Length > 0 Then
                    ' For example, "BID" and "with food" give "BID: with food".
                    sVal = sVal & ": " & sNote
                End If
            ElseIf sNote.Length > 0 Then
                sVal = sNote
            End If
            If sVal.Length > 0 Then
                txt_Instructs.Text = sVal
            Else
                txt_Instructs.Text = ""
                ' With CanShrink set, zero height collapses the empty instruction line.
                txt_Instructs.Height = 0
            End If

            'The system is assuming that the meds marked with a 
            '  -ReasonMissed were given.  (MobileCare: By the time
            '  a record with -ReasonMissed meds are attached to
            '  the 405 record, they are marked completed.)
            'Care has been taken in the main report to make sure
            '  that any scheduled meds with a recorded time are
            '  marked completed.
            'Therefore, if the patient missed a dosage, it should
            '  lower their current level below the review level.
            curLevel = Convert.ToDouble(SchedMed.Current_Level)
            ' This must match the value set above exactly. A row flagged NextRecord and PrintSection only never
            ' updates the review table.
            If (Me.LayoutAction = (GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection)) Then
                'No Change: This value never positively given and negatively recorded
                curLevel = 0.0
            Else
                ' A zero or negative level is left blank rather than printed.
                If (curLevel <= 0.0) Then
                    txt_CurLvl.Text = ""
                Else
                    txt_CurLvl.Text = SharedFns.BTZ(curLevel.ToString())
                End If
                curLevel = 0.0
                'Updating the Review Type here rather than the caller 
                '  because of the Student_Key
                '  Note: Med reviews are always ASC, no 1/2/3 types
                Share_Rpts.Update_RevTbl(SchedMed.Student_Key, ReportData.ReviewType, -1, ReportData)
            End If

            SchedMed = Nothing

        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptSubMedSched:Detail_Format")
        End Try
    End Sub

End Class
