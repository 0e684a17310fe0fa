' Builds a medication summary subreport for one student in one of three modes chosen by
' ReportType: period summary, active, or ended. ReportStart loads the med rows keyed by the report
' Tag, drops rows the chosen mode excludes, and reorders the rest by med code and strength.
' Detail_Format then renders one row per record from that sorted rpt_meds list. It hides rows
' whose med is unknown or is a medic alert, and applies the mode's date rules. The two handlers
' share rpt_meds, RecordCount, schlStartDate and chkOnce, so ReportStart must run first; code and
' prescription lookups go through MedsLst_All, which Detail_Format may reload once per run.
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor.GenericReport
Imports DDCssLib

Partial Public Class RptSubMedsLstSumry
    Inherits NABaseSubRpt

    ''' <summary>
    ''' Set True at each ReportStart and cleared on the first reload of MedsLst_All in
    ''' Detail_Format, so a missing med code causes at most one reload per report run.
    ''' </summary>
    Private chkOnce As Boolean = False
    ''' <summary>
    ''' Summary mode, 0 to 2; the row filtering in ReportStart and the date rules in Detail_Format
    ''' both branch on it.
    ''' </summary>
    Private rptType As Integer = 0 'Med Summary for Period
    ''' <summary>
    ''' Filled in ReportStart only when rows remain; Detail_Format compares tracking dates against
    ''' it in modes 0 and 1.
    ''' </summary>
    Private schlStartDate As DateTime

    Public Property ReportType() As Integer
        Get
            Return rptType
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range values fall back to mode 0, e.g. setting 3 or -1 yields the period
            ' summary.
            If Value < 0 OrElse Value > 2 Then
                rptType = 0             'Med Summary for Period
            Else
                rptType = Value         'set passed report type
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prepares rpt_meds for the detail pass: load, filter by mode, count, then sort; RecordCount
    ''' and schlStartDate set here are read by Detail_Format.
    ''' </summary>
    Private Sub RptSubMedsLstSumry_ReportStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Try
            'Normally Student Meds Key is passed.
            chkOnce = True
            rpt_meds.Clear()

            'get list for currently selected anecdotrack type
            Dim t_tag As String = Tag.ToString
            rpt_meds.Clear()

            ' The count returned by the load is overwritten at once; the loop bound comes from
            ' rpt_meds.Count.
            Dim i As Integer = rpt_meds.Load_col(t_tag)
            i = rpt_meds.Count - 1
            ' Walks backwards so RemoveAt(i) only shifts rows already visited.
            For i = i To 0 Step -1
                Dim meds As MedGeneral = rpt_meds.Item(i)
                Dim s As String
                Dim j As Integer = MedsLst_All.Find_Index(meds.Med_Key)
                Dim Presc As Integer
                If j > -1 Then
                    Presc = MedsLst_All.Item(j).Prescription
                    ' Continue For also skips the removal step, so medic-alert rows stay in
                    ' rpt_meds here and are hidden later by Detail_Format.
                    If Presc = 2 Then       'medic alert do not print
                        Continue For
                    End If
                    s = MedsLst_All.Item(j).Med_Code
                Else
                    ' A med missing from MedsLst_All gets an empty code and is treated as an
                    ' ordinary prescription.
                    s = ""
                    Presc = 0
                End If

                '****************************************************************************
                'now fill in missing sequence numbers in meds list 
                '   must be done the same way in both Sub-Rpts 
                '****************************************************************************
                rpt_meds.GetCurrentSeq_No(meds.Med_Key, meds.Med_No)
                Dim a As Integer
                If Presc = 2 Then   'medic-alert
                    a = 0
                Else
                    a = meds.Status()       'get med status 
                End If
                t_tag = ""
                ' The body never reads d, so each pass gives the same tag: with at least one dose
                ' the loop yields the mode's verdict, with none t_tag stays empty. Mode 0 keeps
                ' new rows (Med_Key -1) and rows with status 2, mode 1 keeps all but status 0,
                ' mode 2 keeps every row; a kept row with no code is tagged as not found.
                For d As Integer = meds.Doses.Count - 1 To 0 Step -1
                    t_tag = s
                    Select Case rptType
                        Case 0          'Summary-Period
                            If meds.Med_Key = -1 Then
                                t_tag = "[New]"
                            ElseIf a <> 2 Then
                                t_tag = ""
                            ElseIf s.Length = 0 Then
                                t_tag = "{Med not found}"
                            End If
                        Case 1          'Summary-Active Period 
                            If meds.Med_Key = -1 Then
                                t_tag = "[New]"
                            ElseIf a = 0 Then
                                t_tag = ""
                            ElseIf s.Length = 0 Then
                                t_tag = "{Med not found}"
                            End If
                        Case Else       'Summary-Ended
                            If meds.Med_Key = -1 Then
                                t_tag = "[New]"
                            ElseIf s.Length = 0 Then
                                t_tag = "{Med not found}"
                            End If
                    End Select
                    If t_tag.Length > 0 Then
                        d += 1
                        Exit For
                    End If
                Next d
                ' A rejected row is rescued only when it has no doses but has tracking dates: a
                ' blank dose is added so it can print, and the mode decides again by expiry. Rows
                ' rejected with doses, or with neither doses nor tracking, keep an empty tag and
                ' are removed.
                If t_tag.Length > 0 Then
                    'bypass
                ElseIf meds.Doses.Count = 0 AndAlso meds.Tracking.Count > 0 Then    'both None
                    'first add new/empty dose 
                    '       need to do this for no Non-Scheduled Meds.
                    meds.InitializeAndAdd_Dose()                'add in initialized dose
                    t_tag = s   'set to med found
                    Select Case rptType
                        Case 0          'Summary-Period
                            If Presc = 2 Then
                                t_tag = ""
                            ElseIf meds.Med_Key = -1 Then
                                t_tag = "[New]"
                            ElseIf meds.IsNew AndAlso meds.hasExpired = 2 Then
                                If t_tag.Length = 0 Then
                                    t_tag = "{Med not found}"
                                End If
                            Else
                                t_tag = ""
                            End If
                        Case 1          'Summary-Active Period 
                            If Presc = 2 Then
                                t_tag = ""
                            ElseIf meds.Med_Key = -1 Then
                                t_tag = "[New]"
                            ElseIf meds.hasExpired <> 0 Then
                                If t_tag.Length = 0 Then
                                    t_tag = "{Med not found}"
                                End If
                            Else
                                t_tag = ""
                            End If
                        Case Else       'Summary-Ended
                            If Presc = 2 Then
                                t_tag = ""
                            ElseIf meds.Med_Key = -1 Then
                                t_tag = "[New]"
                            ElseIf t_tag.Length = 0 Then
                                t_tag = "{Med not found}"
                            End If
                    End Select
                End If
                '********************************************************************************
                'Now process meds into correct output order
                '********************************************************************************
                If t_tag.Length = 0 Then
                    ' An empty tag is the only signal for dropping a row; its text is otherwise
                    ' unused.
                    rpt_meds.RemoveAt(i)         'drop entry
                End If
            Next i

            Dim lastIdx As Integer = rpt_meds.Count - 1
            ' RecordCount bounds Detail_Format; with zero rows it returns at once.
            RecordCount = lastIdx + 1      'set record count for no anecdote
            If naTrace Then Logit.LogMulti("RptSubMedsLstSumry:Start - Selection='" & t_tag & "'; Count=" & i.ToString)
            If lastIdx > -1 Then
                ' Called only when at least one row remains, using the first row's student key.
                Update_RevTbl(rpt_meds.Item(0).Student_Key, -51, -1, ReportData)
            Else
                Exit Sub                                 'No Records found so done
            End If

            ' Set only when rows exist, which is also the only case in which Detail_Format reaches
            ' the date checks.
            schlStartDate = SharedFns.Get_RecentStartDate()

            'sorting options
            'now sort records by med name then dose
            Dim sorted_meds As New MedGenerals()
            ' VB array bounds are inclusive, so lastIdx gives lastIdx + 1 slots, one per remaining
            ' row.
            Dim arr(lastIdx) As String
            Dim idx(lastIdx) As Integer
            For i = 0 To lastIdx
                Dim meds As MedGeneral = rpt_meds.Item(i)
                t_tag = MedsLst_All.Get_Code(meds.Med_Key)
                ' Sort key is code followed by the bracketed strength, e.g. code ABC with strength
                ' 10mg gives ABC[10mg], so rows of one med sit together and are then ordered by
                ' strength text.
                t_tag = t_tag & "[" & meds.Strength & "]"
                meds = Nothing
                arr(i) = t_tag         'add into list
            Next i
            ' idx receives original positions in sorted key order; e.g. keys {B[1], A[1]} give idx
            ' {1, 0}, so row 1 is added first.
            SharedFns.Sort_strs(arr, idx)            'now sort arr and return indexes list

            'load rpt_meds into sorted meds using idx values
            For i = 0 To lastIdx
                sorted_meds.Add(rpt_meds.Item(idx(i)))
            Next i
            ' Detail_Format indexes this sorted list by CurrentIndex.
            rpt_meds = sorted_meds          'reset rpt_meds to sorted list

        Catch ex As Exception
            ' Any failure in loading, filtering or sorting is passed to Err_Hndler with the cancel
            ' flag.
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubMedsLstSumry:Reportstart")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the detail section for rpt_meds(CurrentIndex): decides visibility from the
    ''' prescription type and tracking dates, then builds line-aligned dose columns, sliding-scale
    ''' text and instructions.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Dim idx, i, Presc As Integer
        Dim t_str2, t_Take, t_brght, t_exp, t_ends, t_tag, DoseMed, DoseFrq, DoseItem As String
        Dim Show_Flag As Boolean
        Dim tmp() As String
        Try
            ' Guards against detail events beyond the rows kept by ReportStart, including the
            ' zero-row case.
            If CurrentIndex >= RecordCount Then Return

            DoseMed = ""
            DoseFrq = ""
            t_str2 = ""
            t_ends = ""
            t_Take = ""
            Show_Flag = True             'init to display 

            Dim meds As MedGeneral = rpt_meds.Item(CurrentIndex)
            'get prescription type
            Presc = MedsLst_All.Find_Index(meds.Med_Key)
            If Presc = -1 Then
                Show_Flag = False           'entry not found
            Else
                Presc = MedsLst_All.Item(Presc).Prescription
                If Presc = 2 Then           'medic alert do not print
                    Show_Flag = False
                End If
            End If
            If Show_Flag Then   'ok to continue
                ' Show_Flag starts True only in mode 2 and is never set back to False below, so in
                ' modes 0 and 1 the row shows if it has no tracking or if any tracking entry
                ' qualifies.
                Show_Flag = rptType = 2               'init based on rpt type
                If meds.Tracking.Count = 0 Then
                    Show_Flag = True        'yes display
                    t_brght = "{no dates}"
                    t_exp = ""
                Else
                    'add date tracking
                    For i = 0 To meds.Tracking.Count - 1
                        If i > 0 AndAlso t_str2.Length > 0 Then
                            t_str2 &= CRLF
                            t_ends &= CRLF
                        End If
                        With meds.Tracking.Item(i)
                            ' Dates before 1900 are treated as unset.
                            If .Brought_Date < #1/1/1900# Then
                                t_brght = ""        'no date; set to empty
                            Else
                                Select Case rptType
                                    Case 0      'sum-period
                                        ' Mode 0 accepts a brought date from the school start date
                                        ' through today; mode 1 has no upper limit; mode 2 takes
                                        ' any set date.
                                        If .Brought_Date >= schlStartDate AndAlso .Brought_Date <= DateTime.Today Then
                                            t_brght = .Brought_Date.ToString("MM/dd/yy")
                                        Else
                                            t_brght = ""        'outside timeframe; set to empty
                                        End If
                                    Case 1      'sum-active
                                        If .Brought_Date >= schlStartDate Then
                                            t_brght = .Brought_Date.ToString("MM/dd/yy")
                                        Else
                                            t_brght = ""        'outside timeframe; set to empty
                                        End If
                                    Case Else   'sum-ended
                                        t_brght = .Brought_Date.ToString("MM/dd/yy")
                                End Select
                            End If
                            ' A missing expiration date always makes the row visible.
                            If .Expiration_Date < #1/1/1900# Then
                                t_exp = ""          'no date; set to empty
                                Show_Flag = True    'yes display
                            Else
                                Select Case rptType
                                    Case 0      'sum-period
                                        ' Mode 0 needs expiry today or later, mode 1 on or after
                                        ' the school start date; mode 2 shows the row regardless.
                                        If .Expiration_Date >= DateTime.Today Then
                                            Show_Flag = True    'yes display
                                            t_exp = .Expiration_Date.ToString("MM/dd/yy")
                                        ElseIf .Expiration_Date < #1/1/1900# Then
                                            Show_Flag = True    'yes display
                                            t_exp = ""          'no date; set to empty
                                        Else
                                            t_exp = ""          'outside timeframe; set to empty
                                        End If
                                    Case 1      'sum-active
                                        If .Expiration_Date >= schlStartDate Then
                                            t_exp = .Expiration_Date.ToString("MM/dd/yy")
                                            Show_Flag = True    'yes display
                                        ElseIf .Expiration_Date < #1/1/1900# Then
                                            Show_Flag = True    'yes display
                                            t_exp = ""          'no date; set to empty
                                        Else
                                            t_exp = ""          'outside timeframe; set to empty
                                        End If
                                    Case Else   'sum-ended
                                        If .Expiration_Date < #1/1/1900# Then
                                            t_exp = ""          'no date; set to empty
                                        Else
                                            t_exp = .Expiration_Date.ToString("MM/dd/yy")
                                        End If
                                        Show_Flag = True    'yes display
                                End Select
                            End If
                            ' Only entries with a brought date in range add to the date lists.
                            If t_brght.Length > 0 Then
                                If Show_Flag Then       'ok to display 
                                    t_str2 &= t_brght
                                    t_ends &= t_exp
                                End If
                            End If
                        End With
                    Next i
                End If
            End If
            If Show_Flag Then 'ok to display anecdote
                'Display Text to report box 
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                'Med Entries have doses else there are two report lines per med; omitting room for gap
                If rptType = 0 Then     'sum-period only   
                    ' Mode 0 prints only doses whose Seq_No equals the current sequence number for
                    ' this med; modes 1 and 2 print every dose and leave idx at 0 unused.
                    idx = rpt_meds.GetCurrentSeq_No(meds.Med_Key, meds.Med_No)
                End If
                ' The date strings built in the tracking loop are discarded here; only Show_Flag
                ' from that loop affects output. From here on, t_str2 feeds the Start box, t_ends
                ' the Stop box and t_Take the Route box.
                t_str2 = ""
                t_ends = ""
                DoseItem = ""
                'entry needs to be dose
                For i = 0 To meds.Doses.Count - 1
                    With meds.Doses.Item(i)
                        If rptType > 0 OrElse _
                           (rptType = 0 AndAlso idx = .Seq_No) Then
                            If DoseMed.Length > 0 Then
                                ' CRLF goes into all five columns together, so each dose's values
                                ' share a line across the boxes even when some fields are blank.
                                DoseMed &= CRLF : DoseFrq &= CRLF : t_str2 &= CRLF : t_ends &= CRLF : t_Take &= CRLF
                            End If
                            ' The appended space makes Split return at least two parts, so tmp(0)
                            ' always exists and DoseMed is non-empty after the first dose, which
                            ' keeps the separators working for blank dosages.
                            tmp = (.Dosage.Trim & " ").Split
                            tmp(0) = FmtNumber(tmp(0))
                            DoseMed &= String.Join(" ", tmp)
                            ' Only values strictly between 0 and 2400 are formatted as a time; 0
                            ' or 2400 and above fall back to the Frequency text.
                            If .Time_Of_Day > 0 AndAlso .Time_Of_Day < 2400 Then
                                DoseFrq &= SharedFns.FmtTime(.Time_Of_Day, True)
                            Else
                                DoseFrq &= .Frequency
                            End If
                            ' Strict comparison, so a date of exactly 1/1/1900 also counts as
                            ' unset and leaves an empty segment.
                            If .StartDate > #1/1/1900# Then
                                t_str2 &= .StartDate.ToString("MM/dd/yy")
                            Else
                                t_str2 &= ""
                            End If

                            If .EndDate > #1/1/1900# Then
                                t_ends &= .EndDate.ToString("MM/dd/yy")
                            Else
                                t_ends &= ""
                            End If
                            If .Route.Trim.Length > 0 Then
                                t_Take &= .Route
                            End If
                            ' Sliding-scale key packs dose time and sequence, e.g. DoseTime_No 3
                            ' and Seq_No 2 give 302.
                            t_tag = Get_SlidingScaleTbl(.Student_Key, .Med_Key, .Med_No, (.DoseTime_No * 100) + .Seq_No)
                            If DoseItem.Length > 0 AndAlso t_tag.Length > 0 Then
                                DoseItem &= CRLF & t_tag
                            ElseIf t_tag.Length > 0 Then
                                DoseItem = t_tag
                            End If
                        End If
                    End With
                Next i

                t_tag = MedsLst_All.Get_Code(meds.Med_Key)
                ' An empty code triggers one full reload of MedsLst_All, replacing the instance,
                ' before giving up.
                If t_tag.Length = 0 AndAlso chkOnce Then        'something wrong so reload the meds list and try again
                    chkOnce = False         'only attempt this once
                    MedsLst_All = New MedsList()                        'completely reload list 
                    MedsLst_All.Load_col("", NA_Globals.DBType)
                    t_tag = MedsLst_All.Get_Code(meds.Med_Key)          'reloading fixed missing lookup 
                End If

                ' Whitespace-only codes are also shown as not found.
                If t_tag.Trim.Length = 0 Then t_tag = "[Med not found]"
                'get med name
                txt_Med.Text = t_tag
                'get med strength
                txt_Strength.Text = meds.Strength
                'room for instructions
                chk_PhysSig.Checked = meds.Phys_Sig
                chk_ParentSig.Checked = meds.Parent_Sig
                chk_StudTakeHome.Checked = meds.Student_Take_Home
                chk_SHARS.Checked = meds.SHARS_Reimb
                ' Starred text is stripped from the instructions, then any sliding-scale lines are
                ' appended on their own lines.
                t_tag = RemoveStarredText(meds.Instructions).Trim
                If t_tag.Length > 0 AndAlso DoseItem.Length > 0 Then
                    t_tag &= CRLF & DoseItem
                ElseIf DoseItem.Length > 0 Then
                    t_tag = DoseItem
                End If
                txt_Instructions.Text = t_tag
                txt_Dosage.Text = DoseMed
                txt_AdminTime.Text = DoseFrq
                txt_BroughtDate.Text = t_str2
                txt_ExpDate.Text = t_ends
                txt_Route.Text = t_Take
            Else
                ' Without MoveLayout the print position does not advance, so a hidden row leaves
                ' no blank gap.
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
            End If
            meds = Nothing
        Catch ex As Exception
            ' Formatting errors for one row go to Err_Hndler, tagged with this handler's name.
            Err_Hndler(ex, ReportData.UserCancelled, "RptSubMedsLstSumry:Detail")
        End Try
    End Sub


End Class
