' Backs the procedures list and the immunizations grid of the student window, and all of it works
' on the shared cur_stud record. On the procedure side, records are added or changed through
' cur_stud.Procs, edits are copied across to matching unsaved records, and the list view rows are
' kept in step with the current procedure. On the immunization side, dose numbers are repaired
' first, then disp_Imms is rebuilt, then the grid is rebound. Notes move between txt_ImmNotes, the
' ImmNotes cache and VaccineNotes storage. Option Compare Text makes the = and <> string
' comparisons here ignore case.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor

Partial Class StudentInfo
    Inherits Window



    'Procedures tab

    'Immunizations tab


#Region "Procedures Tab"

    'Shows the 'last' procedure that would had been displayed; use moderation if invoked before Procs have been loaded.
    Private Sub ShowSomeProcs()

        'The purpose of setting prog_ctrl = .True. is to bypass any required Procedure Details processing.
        Dim saveProgCtl As Boolean = prog_ctrl

        ' The saved prog_ctrl value is put back in Finally, so it is restored even when the Exit
        ' Sub below leaves early or an exception is caught.
        Try
            prog_ctrl = False

            If cur_stud.Procs.Count = 0 Then
                Exit Sub
            End If

            ' Do_Events gives the UI a chance to process the selection change before lv_ProcsList
            ' is inspected, because the count checks below only mean something once the list
            ' reflects the selected filter.
            If cbo_ShowProcs.SelectedIndex <> 0 Then
                cbo_ShowProcs.SelectedIndex = 0
                SafeNativeMethods.Do_Events()
            End If

            ' Filters are tried in order 0, 1, 2, and the first that gives list items is kept. If
            ' none gives any, the combo is left on index 2 with an empty list.
            If lv_ProcsList.Items.Count = 0 Then
                cbo_ShowProcs.SelectedIndex = 1
                SafeNativeMethods.Do_Events()
                If lv_ProcsList.Items.Count = 0 Then
                    cbo_ShowProcs.SelectedIndex = 2
                    SafeNativeMethods.Do_Events()
                End If

            End If

        Catch ex As Exception
            ' Failures are logged only when uiTrace is on; otherwise they are swallowed and the
            ' caller sees nothing.
            If uiTrace Then
                Logit.LogMulti("StudentInfo.ShowSomeProcs: Error - " + ex.Message)
            End If
        Finally
            prog_ctrl = saveProgCtl
        End Try

    End Sub

#Region "Update Procedures Display"

    ''' <summary>
    ''' Returns True only when AddChangeRec reports that the record was stored. In that case the
    ''' details selection is reset, the list is refilled around the procedure's Proc_No, the change
    ''' button is hidden and the procedure controls are re-enabled. On False nothing on screen
    ''' changes.
    ''' </summary>
    Private Function Upd_ProcsDisplay(ByRef cur_Proc As Procedure, nursInits As String) As Boolean
        Dim AddRc As Boolean = False
        Dim did_Add As Boolean

        did_Add = cur_stud.Procs.AddChangeRec(cur_Proc, NA_Globals.NursesInitials)
        If did_Add Then
            disp_ProcDtls.FirstSelectedIndex()
            Fill_Procslv(cur_Proc.Proc_No)
            cmd_ProcChg.Visibility = Visibility.Collapsed
            Set_Access_Procs(True)
            AddRc = True
        End If

        Return AddRc
    End Function

    'UpdProcsIfNew eliminates the possibility of having multiple procedure entries
    'of the same type if the same procedure is being changed more than once within
    'the current session.  Not strictly necessary, but helps keep data integrity
    'better.
    Private Sub UpdProcsIfNew(proc As Procedure)
        ' Records that are already saved are left alone, because only a new procedure spreads its
        ' values to the other new records.
        If proc.IsNew Then 'Scan through the temporary list and update
            'any records that are the same Proc_Code and Is_New = True
            Dim newPrNr As Integer = cur_stud.Procs.IndexOf(proc)
            ' The procedure's own slot is skipped, so each copy goes from proc to another entry,
            ' never onto itself.
            For fromLp = 0 To cur_stud.Procs.Count - 1
                If fromLp <> newPrNr Then
                    With cur_stud.Procs(fromLp)
                        ' A match needs both IsNew and the same Proc_No. A saved record with that
                        ' number keeps its values.
                        If .IsNew AndAlso .Proc_No = proc.Proc_No Then
                            'Copy all fields from the new Procedure record to this one with the same Procedure Code
                            .Med_OrdersOnFile = proc.Med_OrdersOnFile
                            .Parent_PermOnFile = proc.Parent_PermOnFile
                            .SHARS_Reimb = proc.SHARS_Reimb
                            .Primary_Performer = proc.Primary_Performer
                            .Backup_Performer = proc.Backup_Performer
                            .Location = proc.Location
                            .Supplies_Location = proc.Supplies_Location
                            .Latex_Allergy = proc.Latex_Allergy
                            ' Notes are copied only into an entry whose Notes are blank, so text
                            ' already typed on the other record is kept.
                            If .Notes.Trim.Length = 0 Then
                                .Notes = proc.Notes
                            End If
                            .Changed_By = proc.Changed_By
                            .ChangeDate = proc.ChangeDate
                            .SubType = proc.SubType
                            .TextFld1 = proc.TextFld1
                            .TextFld2 = proc.TextFld2
                            .TextFld3 = proc.TextFld3
                            .TextFld4 = proc.TextFld4
                            .TextFld5 = proc.TextFld5
                            .TextFld6 = proc.TextFld6
                            .TextFld7 = proc.TextFld7
                            .BoolFld1 = proc.BoolFld1
                            .BoolFld2 = proc.BoolFld2
                        End If
                    End With
                End If
            Next
        End If
    End Sub

#End Region

    'Ensure that the disp_Proc variable for the procedure shown in the listview is updated
    'when the user changes the PRN (Frequency) attribute (Time of Day does not count).
    Private Sub Upd_ProcslvRow()

        ' The selected index of lv_ProcsList is used directly as an index into disp_Procs, so the
        ' two must hold rows in the same order.
        If StudentSelected() AndAlso disp_Procs.Count <> 0 Then
            Dim indx As Integer = lv_ProcsList.SelectedIndex
            If indx <> -1 Then
                Dim disp_proc = disp_Procs(indx)
                Dim curProc = Get_CurrentProcedure()

                ' Only Proc_No, the looked-up name and Seq_No are copied into the row; the other
                ' display fields keep their values.
                disp_proc.Proc_No = curProc.Proc_No
                disp_proc.Proc_Name = Get_Proc_Name(curProc.Proc_No)
                disp_proc.Seq_No = curProc.Seq_No
                curProc = Nothing

                ' The row object is changed in place, so the list view is told to refresh to show
                ' the new values.
                lv_ProcsList.Items.Refresh()
            End If
        End If

    End Sub

#End Region

#Region "Immunization tab"

    ''' <summary>
    ''' Walking from the end means RemoveAt never shifts an index the loop has yet to visit. Records
    ''' with Student_Key below 1, Proc_No below 1 or a negative Seq_No are dropped.
    ''' </summary>
    Private Sub ValidateProcs(ByRef procs As Procedures)
        For lp = procs.Count - 1 To 0 Step -1
            With procs(lp)
                If .Student_Key < 1 OrElse .Proc_No < 1 OrElse .Seq_No < 0 Then
                    procs.RemoveAt(lp)
                ' A Frequency containing PRN, in any case, skips the time check, so such a record
                ' is kept whatever its Time_Of_Day.
                ElseIf .Frequency.ToUpper.Contains("PRN") Then
                ' Otherwise Time_Of_Day must lie from 1 to 2359. For example, 830 is kept, while 0
                ' and 2360 are removed.
                ElseIf .Time_Of_Day <= 0 OrElse .Time_Of_Day >= 2360 Then
                    procs.RemoveAt(lp)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Sorting first puts the doses of one code next to each other, which the forward scan below
    ''' depends on.
    ''' </summary>
    Private Sub AssureImmsValid(ByRef imms As Immunizations)
        Dim chg As Boolean = False

        imms.Sort()

        For thisLp = 0 To imms.Count - 1
            ' Only records with Treatment_No 0 and a date after 1/3/1900 get a number. The count
            ' goes up for each following record of the same code whose Treatment_No equals the
            ' running count. Example: a zero record followed by same-code doses 1 and 2, then
            ' another code, gets 3. If the next dose is 2 rather than 1, the record gets 1.
            If imms(thisLp).Treatment_No = 0 AndAlso
                        imms(thisLp).Immunized_On > #1/3/1900# Then
                Dim doseNum As Integer = 1
                For nxtLp As Integer = thisLp + 1 To imms.Count - 1
                    If imms(thisLp).Immuniz_Code <> imms(nxtLp).Immuniz_Code OrElse
                                imms(nxtLp).Treatment_No <> doseNum Then
                        Exit For
                    Else
                        doseNum += 1
                    End If
                Next
                imms(thisLp).Treatment_No = CShort(doseNum)
                chg = True
            End If
        Next

        ' The numbers changed, so the list is sorted again, and the "Immunz" entry of the window's
        ' default indexer is set to True.
        If chg Then
            imms.Sort()
            Me("Immunz") = True
        End If

    End Sub

    'For major 'Required' immunizations, compute the maximum number of 'in series' doses based
    '   on the number required and other previous immunizations of the same type with the same
    '   Treatment Number.  Set up the color of the MMR label to indicate if reaction required.
    Private Sub Det_MaxInSeries(imm_cod As Integer)

        ' indxPtr records how far the method got, and its value is put into the logged error text
        ' so a failure can be placed.
        Dim indxPtr As Integer
        Dim asmntDt As Date
        ' A negative imm_cod asks for a full reload; any other value reloads only that code and
        ' the codes that depend on it.
        Dim TrtNumChk As Boolean = imm_cod < 0
        Dim deferred0, deferred1, deferred2 As Boolean

        If cur_stud Is Nothing Then Exit Sub

        Try
            indxPtr = 0
            If uiTrace Then
                Logit.LogMulti("StudentInfo.Det_MaxInSeries: Entering")
            End If

            If txt_Assess_Date.Text.Trim.Length = 0 Then
                asmntDt = Date.Today
            Else
                ' A date that cannot be parsed makes CDate throw here; the error is logged with
                ' indxPtr 0.
                asmntDt = CDate(txt_Assess_Date.Text)
            End If

            indxPtr = 1
            AssureImmsValid(cur_stud.Immunz)
            indxPtr = 2
            ' When disp_Imms has fewer rows than Immunz_All, it is rebuilt and a full reload is
            ' forced even if one code was asked for.
            If disp_Imms.Count < Immunz_All.Count Then
                indxPtr = 3
                disp_Imms = New dispImms(Immunz_All)
                imm_cod = -1
                TrtNumChk = True
            ElseIf TrtNumChk Then
                indxPtr = 4
                disp_Imms.initData()
            End If
            indxPtr = 5

            SafeNativeMethods.Do_Events()

            If TrtNumChk Then

                indxPtr = 6

                ' ImmNotes is rebuilt from the stored notes. Each TxtNum pairs a note's text with
                ' its Seq_No, which Update_ImmNotes fills with the immunization code.
                ImmNotes = New List(Of TxtNum)
                VaccineNotes.Clear()
                If 0 < VaccineNotes.Get_ExtDocs(cur_stud.Student_Key, "Immunization Note") Then
                    indxPtr = 7
                    For infonotLp = 0 To VaccineNotes.Count - 1
                        indxPtr = 8
                        With VaccineNotes(infonotLp)
                            ImmNotes.Add(New TxtNum(.LongDescription, .Seq_No))
                        End With
                        indxPtr = 9
                    Next
                End If

                indxPtr = 10
                ' Load returns three deferred flags, and each one sets one status label below. Set
                ' gives a 1-pixel border and dark red text; clear gives no border and black text.
                disp_Imms.Load(cur_stud, asmntDt, ImmNotes, deferred0, deferred1, deferred2)

                If deferred0 Then
                    indxPtr = 11
                    lbl_SI_Immstat_0.BorderThickness = New Thickness(1)
                    lbl_SI_Immstat_0.Foreground = Brushes.DarkRed
                Else
                    indxPtr = 12
                    lbl_SI_Immstat_0.BorderThickness = New Thickness(0)
                    lbl_SI_Immstat_0.Foreground = Brushes.Black
                End If

                If deferred1 Then
                    indxPtr = 13
                    lbl_SI_Immstat_1.BorderThickness = New Thickness(1)
                    lbl_SI_Immstat_1.Foreground = Brushes.DarkRed
                Else
                    indxPtr = 14
                    lbl_SI_Immstat_1.BorderThickness = New Thickness(0)
                    lbl_SI_Immstat_1.Foreground = Brushes.Black
                End If

                If deferred2 Then
                    indxPtr = 15
                    lbl_SI_Immstat_2.BorderThickness = New Thickness(1)
                    lbl_SI_Immstat_2.Foreground = Brushes.DarkRed
                Else
                    indxPtr = 16
                    lbl_SI_Immstat_2.BorderThickness = New Thickness(0)
                    lbl_SI_Immstat_2.Foreground = Brushes.Black
                End If

                indxPtr = 17
            Else

                'This only needs to be done if a change is being made in the Treatment Count field.
                indxPtr = 18
                ' Finds the dependency list whose first element is imm_cod and reloads every code
                ' in it with Load1, then stops at that list.
                With Immunz_Reqs.Dependencies
                    indxPtr = 19
                    Dim lp As Integer
                    For lp = 0 To .Count - 1
                        indxPtr = 20
                        If .Item(lp)(0) = imm_cod Then
                            indxPtr = 21
                            With .Item(lp)
                                For imLp = 0 To .Count - 1
                                    'Only 1 record with the Treatment Number Field changed;
                                    '   all others will be based on the first 'In Series' record.
                                    indxPtr = 22
                                    disp_Imms.Load1(cur_stud, asmntDt, .Item(imLp))
                                    indxPtr = 23
                                Next
                            End With

                            Exit For
                        End If

                    Next

                    ' When the loop ends without Exit For, lp equals .Count, including when there
                    ' are no lists. In that case only imm_cod itself is reloaded.
                    If lp >= .Count Then
                        disp_Imms.Load1(cur_stud, asmntDt, imm_cod)
                    End If

                End With

            End If
            indxPtr = 24

            'Copied from Fill_Tab_General.Begin a long walk through the muddy syntax necessary to make
            'WPF notice this new data order, even though I don't care about the new sorting.
            dg_Imms.ItemsSource = Nothing
            dg_Imms.ItemsSource = disp_Imms
            indxPtr = 25

        Catch ex As Exception
            ' The error is logged, and the handler's answer decides whether it is thrown again to
            ' the caller.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log, 235537, "Error determining immunizations summary (location=" + indxPtr.ToString + ").",
                                          ex, "No remedy is available.", "StudentInfo:Det_MaxinSeries")
            If rethrow Then Throw
        End Try

        If uiTrace Then
            Logit.LogMulti("StudentInfo.Det_MaxInSeries: Exiting")
        End If

    End Sub

    ''' <summary>
    ''' Returns one "code date;" entry for each main vaccine that has a deferral still to report.
    ''' The date is formatted M/dd/yy, and the result is an empty string when no row qualifies.
    ''' </summary>
    Private Function ImmNotcRecs() As String

        ImmNotcRecs = ""

        Dim asmntDt As Date

        If txt_Assess_Date.Text.Trim.Length = 0 Then
            asmntDt = Date.Today
        Else
            asmntDt = CDate(txt_Assess_Date.Text)
        End If

        Dim defrlDt As Date
        Dim mainImm As Integer
        Dim indx As Integer
        Dim ignoreLst As New List(Of Integer)

        For immLp = 0 To disp_Imms.Count - 1
            With disp_Imms(immLp)
                ' Only rows whose DeferralDate text parses as a date are looked at.
                If .DeferralDate.Trim.Length > 0 AndAlso IsDate(.DeferralDate) Then
                    mainImm = Immunz_Reqs.Get_MainVaccine(.ImmCode)
                    ' ignoreLst holds each main vaccine already reported, so a later row mapping
                    ' to the same main vaccine adds nothing.
                    If Not ignoreLst.Contains(mainImm) Then
                        ' When the student has a dose 1 record for the code, its stored
                        ' Deferral_Date is used. Otherwise the displayed date is used, raised to
                        ' at least the assessment date.
                        indx = cur_stud.Immunz.Find_Index(.ImmCode, 1)
                        If indx = -1 Then
                            defrlDt = CDate(.DeferralDate)
                            If defrlDt < asmntDt Then defrlDt = asmntDt
                        Else
                            defrlDt = cur_stud.Immunz(indx).Deferral_Date
                        End If

                        ' With no usable date, Get_DeferralDate is asked. A result equal to
                        ' 1/1/1900 or to today counts as none, and an earlier date is raised to
                        ' today.
                        If defrlDt <= #1/3/1900# Then
                            defrlDt = ImmVaccine.Get_DeferralDate(cur_stud.Immunz, .ImmCode, True)
                            If defrlDt = #1/1/1900# OrElse defrlDt = Date.Today Then
                                defrlDt = #1/1/1900#
                            ElseIf defrlDt < Date.Today Then
                                defrlDt = Date.Today
                            End If
                        End If

                        ' Only an entry actually written marks its main vaccine in ignoreLst, so a
                        ' row with no date leaves the next row of that vaccine free to report.
                        If defrlDt > #1/3/1900# Then
                            ImmNotcRecs += .ImmCode.ToString + " " + defrlDt.ToString("M/dd/yy") + ";"
                            ignoreLst.Add(mainImm)
                        End If
                    End If
                End If
            End With
        Next

    End Function

    ''' <summary>
    ''' lastStudKey is Static, so the body runs only when the student key differs from the previous
    ''' call. Showing the same student again does not reload the tab.
    ''' </summary>
    Private Sub Fill_Tab_Immunizations()

        Static lastStudKey As Integer = -1

        Dim maxImmCols As Integer

        If lastStudKey <> cur_stud.Student_Key Then

            lastStudKey = cur_stud.Student_Key
            ' The one-time setup is gated on the induration combo being empty, and that combo is
            ' filled at the end of this block, so later students skip it.
            If cbo_TBInduration.Items.Count = 0 Then
                If uiTrace Then
                    Logit.LogMulti("StudentInfo:Fill_Tab_Immunizations-Begin populating data on Immunizations tab.")
                End If
                txt_Assess_Date.Text = Date.Today.ToString("M/d/yy")
                lbl_SI_Immstat_1.Background = brush_Acceptable
                lbl_SI_Immstat_0.Background = brush_Required
                lbl_SI_Immstat_2.Background = brush_Error
                ' The dose column count defaults to 9 when the setting is blank and is held to the
                ' range 6 to 18.
                Dim strMaxImms = clsListParams.Value("Global", "MaxImmsDoses").Trim
                If strMaxImms.Length = 0 Then strMaxImms = "9"
                maxImmCols = SharedFns.ParseInt(strMaxImms, 9)
                If maxImmCols < 6 Then
                    maxImmCols = 6
                ElseIf maxImmCols > 18 Then
                    maxImmCols = 18
                End If
                If maxImmCols <> 18 Then
                    ' Columns are removed from index 21 down to maxImmCols+4, working from the top
                    ' so lower indices stay valid. With 9, columns 21 to 13 go, leaving columns 0
                    ' to 12.
                    For lp = 21 To maxImmCols + 4 Step -1
                        dg_Imms.Columns.RemoveAt(lp)
                    Next
                End If
                chk_Exempts.IsChecked = My.Settings.StudentInfo_chk_Exempts
                If uiTrace Then
                    Logit.LogMulti("StudentInfo:Fill_Tab_Immunizations-Set columns on immunizations grid.")
                End If
                ' The induration choices are neg, pos, 0 to 20 mm, and 20+ mm.
                disp_SL_TBInds.Add(New dispSimpleItem("neg"))
                disp_SL_TBInds.Add(New dispSimpleItem("pos"))
                disp_SL_TBInds.Add(New dispSimpleItem("0 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("1 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("2 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("3 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("4 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("5 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("6 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("7 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("8 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("9 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("10 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("11 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("12 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("13 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("14 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("15 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("16 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("17 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("18 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("19 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("20 mm"))
                disp_SL_TBInds.Add(New dispSimpleItem("20+ mm"))
                cbo_TBInduration.ItemsSource = disp_SL_TBInds

                Dim iRc = CntrlHelpers.sl_Load_from_INI(INILists.GetSource("Exemptions"), disp_SL_ImmExempts, "Exemptions", True)
                dg_cbo_ImmsExempts.ItemsSource = disp_SL_ImmExempts

            End If
            ' The induration selection is cleared for every new student, not only on first setup.
            cbo_TBInduration.SelectedIndex = -1

            Try
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.Fill_Tab_Immunizations: Start working with Immunization grid data")
                End If
                ' The grid is emptied and rebuilt with a full reload (-1), and SetImmsNotes(-1)
                ' clears and disables the notes box.
                disp_Imms.Clear()
                Det_MaxInSeries(-1)
                SetImmsNotes(-1)
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.Fill_Tab_Immunizations: Finish working with Immunization grid data")
                End If
            Catch ex As Exception
                ' Failures are written to the report log and not thrown again, so the tab may show
                ' partial data.
                Share_Rpts.Put2LogFile("StudentInfo.Fill_Tab_Immunizations: Error - " + ex.Message)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns the index of the first record with immCod. A negative trtNo accepts any dose;
    ''' otherwise the record must have that Treatment_No or a Treatment_No of 0. Records of the code
    ''' with other doses are skipped. Returns -1 when nothing matches.
    ''' </summary>
    Private Function GetImmIndex(immCod As Short, trtNo As Short) As Integer
        Dim rtrnIndx As Integer = -1

        For indx As Integer = 0 To cur_stud.Immunz.Count - 1
            With cur_stud.Immunz(indx)
                If immCod = .Immuniz_Code Then
                    If trtNo <= -1 Then
                        rtrnIndx = indx
                    ElseIf trtNo = .Treatment_No OrElse .Treatment_No = 0 Then
                        rtrnIndx = indx
                    Else
                        Continue For
                    End If
                    Exit For
                End If

            End With

        Next

        Return rtrnIndx

    End Function

    Private Sub reorderImmDoses(ByRef immz As Immunizations, immCod As Short)
        Dim keptIdx As New List(Of Integer)
        Dim dates As New Collection(Of String)
        Dim rplLp As Integer
        Dim sDt As String

        ' Walking backwards means that on a duplicate date, the record with the higher index is
        ' kept. Each index already stored in keptIdx is above the one removed, so every stored
        ' index drops by one.
        For indx = immz.Count - 1 To 0 Step -1
            If immz(indx).Immuniz_Code = immCod Then
                Dim dt = immz(indx).Immunized_On
                ' The yyyyMMdd text drops the time, so two doses on the same day count as
                ' duplicates, and its text order matches date order.
                sDt = dt.ToString("yyyyMMdd")
                If dates.Contains(sDt) Then
                    immz.RemoveAt(indx)
                    For rplLp = 0 To keptIdx.Count - 1
                        keptIdx(rplLp) -= 1
                    Next
                ElseIf dates.Count = 0 Then
                    keptIdx.Add(indx)
                    dates.Add(sDt)
                Else
                    ' Inserting at the front keeps keptIdx and dates in ascending index order and
                    ' paired position for position.
                    keptIdx.Insert(0, indx)
                    dates.Insert(0, sDt)
                End If
            End If
        Next

        ' Renumbering needs at least two distinct dates. Each kept record gets its date's position
        ' in the list from SharedFns.sortCol, plus one, as its Treatment_No.
        If dates.Count > 1 Then
            Dim sortDates = SharedFns.sortCol(dates, "")
            For indx = 0 To dates.Count - 1
                immz(keptIdx(indx)).Treatment_No = CShort(sortDates.IndexOf(dates(indx)) + 1)
            Next
            ' The list is sorted again after the dose numbers are rewritten.
            immz.Sort()
        End If

    End Sub

    ''' <summary>
    ''' prevImmCod caches the student key and the code, joined by "|", so stored notes are read
    ''' again only when either of them changes. "XXX" forces a read on the next call.
    ''' </summary>
    Private Sub SetImmsNotes(indx As Integer)

        Static prevImmCod As String = "XXX"

        ' An index outside disp_Imms, such as -1, clears and disables the notes box and resets the
        ' cache.
        If indx < 0 OrElse indx >= disp_Imms.Count Then
            txt_ImmNotes.Text = ""
            txt_ImmNotes.Tag = -1
            txt_ImmNotes.IsEnabled = False
            lbl_ImmNotes.Content = "Imm. Notes"
            prevImmCod = "XXX"
            Exit Sub
        End If

        Dim txt = disp_Imms(indx).Text
        lbl_ImmNotes.Content = txt + " Notes"

        ' A student with a key below 1 has no stored notes, so the box stays disabled.
        If cur_stud.Student_Key < 1 Then
            txt_ImmNotes.Text = ""
            txt_ImmNotes.Tag = -1
            txt_ImmNotes.IsEnabled = False
            prevImmCod = "XXX"
            Exit Sub
        End If

        txt = disp_Imms(indx).ImmCode.ToString

        Dim curImmCod = cur_stud.Student_Key.ToString + "|" + txt
        If prevImmCod <> curImmCod Then

            prevImmCod = curImmCod

            VaccineNotes.Clear()

            ' Only the first note found for the code is shown, trimmed. The code text goes into
            ' Tag, where the cleared paths put -1.
            If 0 < VaccineNotes.Get_ExtDocs(cur_stud.Student_Key, "Immunization Note", CShort(txt)) Then
                curImmCod = VaccineNotes(0).LongDescription.Trim
            Else
                curImmCod = ""
            End If

            txt_ImmNotes.Text = curImmCod
            txt_ImmNotes.Tag = txt
            txt_ImmNotes.IsEnabled = True

        End If
    End Sub

    ''' <summary>
    ''' tnindx is the position of the code's note in the ImmNotes cache, or -1 when the note is not
    ''' cached.
    ''' </summary>
    Private Sub Update_ImmNotes(immCod As Short, nots As String)

        Dim tnindx = GenTools.Get_TN_index(ImmNotes, immCod)

        ' Empty text deletes the stored note. If the note was cached, it is also removed from the
        ' cache and the "*" marker is taken off the row's ImmType.
        If nots.Length = 0 Then
            VaccineNotes.DB_Delete(NA_Globals.DBType, cur_stud.Student_Key, "Immunization Note", immCod)
            If tnindx > -1 Then
                ImmNotes.RemoveAt(tnindx)
                Dim di = disp_Imms.Get_Item(immCod)
                di.ImmType = di.ImmType.Replace("*", "")
            End If
        Else
            VaccineNotes.Clear()
            ' A cached note updates both the cache entry and the first stored record fetched for
            ' the code.
            If tnindx > -1 Then
                ImmNotes(tnindx).Text = nots
                Dim indx = VaccineNotes.Get_ExtDocs(cur_stud.Student_Key, "Immunization Note", immCod)
                VaccineNotes(0).LongDescription = nots
                VaccineNotes.DB_UpdRec(VaccineNotes(0), -1)
            Else
                ' A new note is added to storage and to the cache. The row's "*" is removed before
                ' it is appended, so it appears only once.
                VaccineNotes.Add(New ExtDocument)
                With VaccineNotes(0)
                    .Student_Key = cur_stud.Student_Key
                    .Document_Type = "Immunization Note"
                    .Seq_No = immCod
                    .ShortDescription = " "
                    .LongDescription = nots
                    .BlobData = GenDB.StringToByteArray(" ")
                    VaccineNotes.DB_AddRec(VaccineNotes(0), -1)
                    ImmNotes.Add(New TxtNum(nots, immCod))
                    Dim di = disp_Imms.Get_Item(immCod)
                    di.ImmType = di.ImmType.Replace("*", "") + "*"
                End With
            End If

        End If

    End Sub

#Region "Scrn_Select_Change add ability"

    Private Sub Add_Scrn_If_New()
        ' Passes the current screening on to the overload that does the work.
        Add_Scrn_If_New(Get_CurrentScreening())
    End Sub

#End Region

#End Region

End Class
