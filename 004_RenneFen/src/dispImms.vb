' Builds and maintains the rows of an observable list of vaccines, one dispImm per vaccine code,
' for display in WPF combo boxes and list views. Load fills every row from a student's
' immunization records, and Load1 rebuilds the single row that matches one code. Each matching
' record writes its date text and a brush into the column slot named by its treatment number, from
' 1 to 18. For required vaccines, the missing slots are then coloured as errors, and a row colour
' is picked from exemption, next-due and non-compliance flags. The remaining members serve
' IdispList: they count and clear selections, move checked or selected rows to the top, and sort
' by a named field, where a repeat call on the same field reverses the order. Option Compare Text
' makes every string "=" in this file case-insensitive, including fldName = lastFld and the state
' test.
Option Compare Text
Option Explicit On
Option Strict On
Option Infer On
Imports System.Collections.ObjectModel
Imports System.Windows, System.Windows.Controls
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor
Imports DorvaLor.Share_Rpts

''' <summary>
''' Each Add, Insert, RemoveAt or Clear called through this class raises collection-change
''' notifications, so bound controls update. Edits made straight through Me.Items bypass those
''' notifications.
''' </summary>
Public Class dispImms : Inherits ObservableCollection(Of dispImm) : Implements IdispList

    ''' <summary>
    ''' Creates an empty list, which is filled later through the other constructor, Add or Insert.
    ''' </summary>
    Public Sub New()
        initData()
    End Sub
    ''' <summary>
    ''' Adds one row per St_Immun in the order stImm enumerates them. stImm is read only and is
    ''' never reassigned.
    ''' </summary>
    Public Sub New(ByRef stImm As St_Immunz)
        For Each imm As St_Immun In stImm
            Dim dispImm As New dispImm(imm)
            Me.Add(dispImm)
        Next
    End Sub
    ''' <summary>
    ''' Calls init on every row. Load1 calls init on its own row before refilling it, but Load calls
    ''' it on no row, so this method is how to reset all rows before a full Load.
    ''' </summary>
    Public Sub initData()
        Dim dispImm As dispImm
        For Each dispImm In Me
            dispImm.init()
        Next dispImm
    End Sub

    ''' <summary>
    ''' Does a linear search and returns the first row whose ImmCode matches, or -1 when no row
    ''' does.
    ''' </summary>
    Public Function Get_Index(immCod As Short) As Integer
        For i As Integer = 0 To Me.Count() - 1
            If Me(i).ImmCode = immCod Then Return i
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' The three out flags are only ever set to True here and never cleared, so the caller must set
    ''' them to False before calling. This lets several calls add up to one result.
    ''' </summary>
    Public Sub Load(ByRef studRec As Student, assess_dat As DateTime, ImmNotes As List(Of TxtNum),
                    ByRef out_hasNextDue As Boolean, ByRef out_hasExemption As Boolean,
                    ByRef out_hasNonComp As Boolean)

        ' tmpReason is reused. It first holds a shot's date text, then the exemption text, then
        ' the state-rule reason.
        Dim tmpReason As String = ""
        Dim useBrush As SolidColorBrush
        ' r records the step reached, and the error message reports it so a failure can be traced
        ' to a step.
        Dim r As Integer = 0
        ' Matches the 18 column slots on dispImm, ImmDate_1/ImmColor_1 through
        ' ImmDate_18/ImmColor_18.
        Dim max_shots As Integer = 18
        Dim numReqd, rowIndx, dispIndx, i, cntImms As Integer
        ' This is -1 when the student has no records, so the inner scan loop never runs and only
        ' the requirement logic below fills the rows.
        Dim lastImm As Integer = studRec.Immunz.Count() - 1
        Dim workImm As Immunization
        Dim immCode As Short = 0
        Try
            'Determine needed columns based on most shots needed & if any immunizations were given
            r = 1
            If lastImm >= 0 Then
                ' Sorting first means that when two records share a code and a treatment number,
                ' the later one in sorted order overwrites the slot.
                studRec.Immunz.Sort()
                ' Recounts after the sort, and only on this non-empty path.
                lastImm = studRec.Immunz.Count() - 1
            End If

            Dim hasNextDue, hasExemption, hasNonComp As Boolean
            Dim exempDeferDate As DateTime

            '===== Main loop for each row used to display immunizations
            r = 2
            ' Each row is processed on its own. The per-row flags are reset below, so one
            ' vaccine's status never leaks into the next.
            For dispIndx = 0 To Me.Count() - 1
                r = 7
                immCode = Me(dispIndx).ImmCode
                ''Display a note (asterisk) after the vaccine name based on if there is a note
                rowIndx = GenTools.Get_TN_index(ImmNotes, immCode)
                With Me(dispIndx)
                    ' Removes any asterisk left by an earlier Load before appending it again, so
                    ' repeated loads never give "**".
                    .ImmType = .ImmType.Replace("*", "")
                    If rowIndx > -1 Then .ImmType += "*"
                End With

                'Determine if the immunization is required based on requirements for a school
                hasNextDue = False
                hasExemption = False
                hasNonComp = False
                ' Serves as a "no deferral" sentinel. Every test below compares against 1970
                ' dates, which this value fails.
                exempDeferDate = New DateTime(1900, 1, 1)
                r = 8
                ' NumRequired is set to max_shots for any required vaccine. Load works out its own
                ' column count further down, but Load1 reads NumRequired as its upper bound.
                If Immunz_Reqs.Has_Reqs(immCode) Then
                    r = 9
                    Me(dispIndx).IsRequired = True
                    Me(dispIndx).NumRequired = max_shots
                Else
                    Me(dispIndx).IsRequired = False
                    Me(dispIndx).NumRequired = 0
                End If

                'Get user's already recorded immunizations
                '  Only get 1 record from multiple doses of same vaccine
                r = 11
                ' Scans every student record. Only records with this row's code do anything, and
                ' each one both fills a date slot and re-evaluates the exemption and deferral.
                For i = 0 To lastImm

                    workImm = studRec.Immunz(i)
                    If immCode = workImm.Immuniz_Code Then
                        'We have a match (same vaccine code)
                        r = 12
                        useBrush = brush_Window
                        ' A date on or before 1/1/1970 counts as not given. No slot is written,
                        ' but the exemption and deferral checks still run for the record.
                        If workImm.Immunized_On > New DateTime(1970, 1, 1) Then
                            r = 13
                            ' For example, 3 May 2015 becomes "5/03/2015".
                            tmpReason = workImm.Immunized_On.ToString("M/dd/yyyy")
                            ' Code 1004 gets its result text appended. When that text ends in "+",
                            ' the cell uses the error brush.
                            If immCode = 1004 Then
                                'If this is a PPD type test, display results
                                r = 14
                                tmpReason &= Set_Imm_Result(workImm.Imm_Result, False)
                                If tmpReason.EndsWith("+") Then useBrush = brush_Error
                            End If
                            'Display displayed dose/treatment number
                            r = 15
                            ' Treatment numbers outside 1 to 18 have no column, so a record with
                            ' treatment 0 or 19 is skipped here. It still takes part in the
                            ' exemption checks below.
                            If workImm.Treatment_No < 1 OrElse workImm.Treatment_No > max_shots Then
                                'Ignore data outside immunization columns displayed
                                r = 16
                            Else
                                'Set value into summary grid
                                If workImm.Immunized_On < studRec.Date_of_Birth Then
                                    r = 17
                                    useBrush = brush_Error
                                    hasNonComp = True
                                End If
                                r = 18
                                'Note: ImmDate_#=immunization date and ImmColor_#=color to use for its background
                                Select Case workImm.Treatment_No
                                    Case 1
                                        Me(dispIndx).ImmDate_1 = tmpReason
                                        Me(dispIndx).ImmColor_1 = useBrush
                                    Case 2
                                        Me(dispIndx).ImmDate_2 = tmpReason
                                        Me(dispIndx).ImmColor_2 = useBrush
                                    Case 3
                                        Me(dispIndx).ImmDate_3 = tmpReason
                                        Me(dispIndx).ImmColor_3 = useBrush
                                    Case 4
                                        Me(dispIndx).ImmDate_4 = tmpReason
                                        Me(dispIndx).ImmColor_4 = useBrush
                                    Case 5
                                        Me(dispIndx).ImmDate_5 = tmpReason
                                        Me(dispIndx).ImmColor_5 = useBrush
                                    Case 6
                                        Me(dispIndx).ImmDate_6 = tmpReason
                                        Me(dispIndx).ImmColor_6 = useBrush
                                    Case 7
                                        Me(dispIndx).ImmDate_7 = tmpReason
                                        Me(dispIndx).ImmColor_7 = useBrush
                                    Case 8
                                        Me(dispIndx).ImmDate_8 = tmpReason
                                        Me(dispIndx).ImmColor_8 = useBrush
                                    Case 9
                                        Me(dispIndx).ImmDate_9 = tmpReason
                                        Me(dispIndx).ImmColor_9 = useBrush
                                    Case 10
                                        Me(dispIndx).ImmDate_10 = tmpReason
                                        Me(dispIndx).ImmColor_10 = useBrush
                                    Case 11
                                        Me(dispIndx).ImmDate_11 = tmpReason
                                        Me(dispIndx).ImmColor_11 = useBrush
                                    Case 12
                                        Me(dispIndx).ImmDate_12 = tmpReason
                                        Me(dispIndx).ImmColor_12 = useBrush
                                    Case 13
                                        Me(dispIndx).ImmDate_13 = tmpReason
                                        Me(dispIndx).ImmColor_13 = useBrush
                                    Case 14
                                        Me(dispIndx).ImmDate_14 = tmpReason
                                        Me(dispIndx).ImmColor_14 = useBrush
                                    Case 15
                                        Me(dispIndx).ImmDate_15 = tmpReason
                                        Me(dispIndx).ImmColor_15 = useBrush
                                    Case 16
                                        Me(dispIndx).ImmDate_16 = tmpReason
                                        Me(dispIndx).ImmColor_16 = useBrush
                                    Case 17
                                        Me(dispIndx).ImmDate_17 = tmpReason
                                        Me(dispIndx).ImmColor_17 = useBrush
                                    Case 18
                                        Me(dispIndx).ImmDate_18 = tmpReason
                                        Me(dispIndx).ImmColor_18 = useBrush
                                End Select
                            End If
                        End If

                        'Determine is vaccine is deferred or has an exemption
                        r = 19
                        ' Exemptions and deferrals are only evaluated for students with a positive
                        ' key.
                        If studRec.Student_Key > 0 Then
                            tmpReason = ImmVaccine.Get_Exemption(studRec.Immunz, workImm.Immuniz_Code, assess_dat)
                            exempDeferDate = ImmVaccine.Get_DeferralDate(studRec.Immunz, workImm.Immuniz_Code, True)
                            ' An exemption found by Get_Exemption always counts. When only the
                            ' record's own Exemption text exists, it counts only if the deferral
                            ' date is after 1/3/1970.
                            If tmpReason.Length > 0 OrElse workImm.Exemption.Trim().Length > 0 Then
                                'An exemption exists
                                r = 20
                                If tmpReason.Length > 0 Then
                                    hasExemption = True
                                Else
                                    tmpReason = workImm.Exemption.Trim()
                                    hasExemption = exempDeferDate > New DateTime(1970, 1, 3)
                                End If
                                ' The Exemption column always shows the record's own text, even
                                ' when Get_Exemption supplied the reason.
                                Me(dispIndx).Exemption = workImm.Exemption.Trim()
                                r = 21
                                If workImm.Exemption_Date > New DateTime(1970, 1, 1) Then
                                    r = 22
                                    Me(dispIndx).ExemptionDate = workImm.Exemption_Date.ToString("M/dd/yyyy")
                                End If
                            End If
                            ' A real deferral date takes priority and marks the row as having a
                            ' next-due shot. Otherwise, a conscience or religious reason gets a
                            ' display date computed from its exemption date.
                            If exempDeferDate > New DateTime(1970, 1, 1) Then
                                'There is a deferral
                                r = 23
                                Me(dispIndx).DeferralDate = exempDeferDate.ToString("M/dd/yyyy")
                                hasNextDue = True
                            ElseIf tmpReason.ToUpper.StartsWith("CONSCI") OrElse
                              tmpReason.ToUpper.StartsWith("RELIG") Then
                                ' The computed date is Exemption_Date plus ConsExmptMos months,
                                ' and only for exemptions dated on or after 9/1/2003. For example,
                                ' 10/15/2010 plus 12 months gives "10/15/2011". This path does not
                                ' set hasNextDue.
                                If ImmRex.ConsExmptMos() > 0 AndAlso workImm.Exemption_Date >= New DateTime(2003, 9, 1) Then
                                    Me(dispIndx).DeferralDate = workImm.Exemption_Date.AddMonths(ImmRex.ConsExmptMos()).ToString("M/dd/yyyy")
                                End If
                            End If
                        End If
                        r = 24
                    End If
                    workImm = Nothing
                    r = 27
                    SafeNativeMethods.Do_Events()
                Next i

                'At this point we have the last immunization for each vaccination

                'Check if this vaccine is required
                If Not Me(dispIndx).IsRequired Then
                    If immCode = 1020 Then
                        'Special check for HPV
                        Dim workImmzVac As New ImmVaccine
                        Me(dispIndx).Reason = workImmzVac.Determine_HPV_Series(studRec.Immunz, 1020, studRec.Gender, studRec.Date_of_Birth)
                        If Me(dispIndx).Reason.Trim().Length = 0 Then Me(dispIndx).Reason = "Not required"
                    Else
                        Me(dispIndx).Reason = "Not required"
                    End If
                Else
                    ' workImmzVac holds the requirement rules for this code and supplies the
                    ' series checks, the dates and the booster flag below.
                    Dim workImmzVac As ImmVaccine = Immunz_Reqs.Get_Reqs(immCode)
                    'Determine immunization series for vaccine
                    r = 28
                    ' Schools in state "OR" (case-insensitive under Option Compare Text) use the
                    ' state category check. Every other state uses Check_ImmSeries.
                    If Lcl_School.State = "OR" Then
                        'Use state requirements to determine number of required shots & when exempted
                        cntImms = State_ImmReqs.Det_OR_Imm_Category(studRec.Immunz, immCode, studRec.Date_of_Birth,
                                                       studRec.Enrolled, SharedFns.Calc_Grade(studRec.Yr_Started_K, assess_dat),
                                                       SharedFns.Calc_Age(studRec.Date_of_Birth, assess_dat), assess_dat,
                                                       tmpReason)
                        ' Reason takes tmpReason as it stands after the state check.
                        Me(dispIndx).Reason = tmpReason
                        ' Categories 3, 4 and 7 mark the row as non-compliant. Highlighting then
                        ' starts one past the dates Get_Dates returns, so with 2 dates it starts
                        ' at column 3.
                        If ((cntImms >= 3) AndAlso (cntImms <= 4)) OrElse cntImms = 7 Then
                            'Exemptions - 0, 1 or 2 shots ok, 3 not ok
                            'Deferrals - 0, 1 or 2 shots ok, 3 not ok
                            cntImms = workImmzVac.Get_Dates(studRec.Immunz, 19, assess_dat, studRec.Date_of_Birth).Count() + 1
                            hasNonComp = True   'There was a non compliance with deferral/exemption requirements
                        Else
                            ' 20 is above any possible numReqd (at most 18), so the highlight loop
                            ' below runs zero times.
                            cntImms = 20    'Not required
                        End If
                    Else
                        ' Check_ImmSeries returns a code. Zero or a positive code means satisfied,
                        ' and a negative code encodes where the missing shots begin. The code is
                        ' first turned into a reason, then into a starting column.
                        cntImms = workImmzVac.Check_ImmSeries(studRec.Immunz, studRec.Gender, studRec.Date_of_Birth,
                                                          SharedFns.Calc_Grade(studRec.Yr_Started_K, assess_dat), assess_dat)
                        ' Codes 1 to 9 map to fixed texts only when the rule object gave no reason
                        ' of its own. Zero, negative codes and codes above 9 all show "OK".
                        If workImmzVac.Reason.Trim().Length = 0 Then
                            Select Case cntImms
                                Case 9
                                    Me(dispIndx).Reason = "Not required"
                                Case 8
                                    Me(dispIndx).Reason = "Exemption: Conscience"
                                Case 7
                                    Me(dispIndx).Reason = "Exemption: Medical"
                                Case 6
                                    Me(dispIndx).Reason = "Exemption: Immunity, Disease'"
                                Case 5
                                    Me(dispIndx).Reason = "Exemption: Philosophical"
                                Case 4
                                    Me(dispIndx).Reason = "Exemption: Deferred"
                                Case 3
                                    Me(dispIndx).Reason = "Exemption: Provisional"
                                Case 2
                                    Me(dispIndx).Reason = "Exemption: Other"
                                Case 1
                                    Me(dispIndx).Reason = "Deferral"
                                Case Else
                                    Me(dispIndx).Reason = "OK"
                            End Select
                        Else
                            Me(dispIndx).Reason = workImmzVac.Reason
                        End If
                        ' DueDate fills DeferralDate only if the exemption logic left it blank. It
                        ' uses the short "M/dd/yy" format, unlike the other dates here.
                        If Me(dispIndx).DeferralDate.Trim.Length = 0 AndAlso
                              workImmzVac.DueDate > New DateTime(1900, 1, 3) Then
                            Me(dispIndx).DeferralDate = workImmzVac.DueDate.ToString("M/dd/yy")
                        End If
                        'Convert values from previous set so they can be used with following
                        r = 29
                        ' Turns the code into the first column to highlight. A code of 0 or more
                        ' gives 20 (nothing highlighted), and -1 to -3 gives column 1. Any other
                        ' code gives Abs(code + 10) Mod 20 with a floor of 1. For example, -12
                        ' gives 2, -4 gives 6, -35 gives 25 Mod 20 = 5, and -10 gives 0, which
                        ' rises to 1.
                        Select Case cntImms
                            Case Is >= 0
                                cntImms = 20    'satisfied (ok or exempt)
                            Case -3 To -1
                                'satisfied (ok or exempt)
                                cntImms = 1
                                hasNonComp = True   'There was a non compliance with deferral/exemption requirements
                            Case Else
                                'Not satisfied - number missing - Either due now or past due.
                                cntImms = Math.Abs(cntImms + 10) Mod 20
                                If cntImms < 1 Then cntImms = 1
                                hasNonComp = True   'There was a non compliance with deferral/exemption requirements
                        End Select
                    End If
                    ' A booster allows only column 1 to be highlighted. Other vaccines reach one
                    ' past the number of dates Get_Dates returns.
                    If workImmzVac.Is_Booster Then 'Only show 1 shot as it is a booster
                        numReqd = 1
                    Else
                        numReqd = workImmzVac.Get_Dates(studRec.Immunz, 19, assess_dat, studRec.Date_of_Birth).Count() + 1
                    End If

                    workImmzVac = Nothing
                    'Don't allow display of too many immunization shots columns for PPD with read/mantoux
                    If numReqd > max_shots Then numReqd = max_shots
                    'Highlight any shot rquired, but not already given
                    For i = cntImms To numReqd
                        r = 30
                        Select Case i
                            Case 1
                                If Me(dispIndx).ImmColor_1.Equals(brush_Window) Then Me(dispIndx).ImmColor_1 = brush_Error
                            Case 2
                                If Me(dispIndx).ImmColor_2.Equals(brush_Window) Then Me(dispIndx).ImmColor_2 = brush_Error
                            Case 3
                                If Me(dispIndx).ImmColor_3.Equals(brush_Window) Then Me(dispIndx).ImmColor_3 = brush_Error
                            Case 4
                                If Me(dispIndx).ImmColor_4.Equals(brush_Window) Then Me(dispIndx).ImmColor_4 = brush_Error
                            Case 5
                                If Me(dispIndx).ImmColor_5.Equals(brush_Window) Then Me(dispIndx).ImmColor_5 = brush_Error
                            Case 6
                                If Me(dispIndx).ImmColor_6.Equals(brush_Window) Then Me(dispIndx).ImmColor_6 = brush_Error
                            Case 7
                                If Me(dispIndx).ImmColor_7.Equals(brush_Window) Then Me(dispIndx).ImmColor_7 = brush_Error
                            Case 8
                                If Me(dispIndx).ImmColor_8.Equals(brush_Window) Then Me(dispIndx).ImmColor_8 = brush_Error
                            Case 9
                                If Me(dispIndx).ImmColor_9.Equals(brush_Window) Then Me(dispIndx).ImmColor_9 = brush_Error
                            Case 10
                                If Me(dispIndx).ImmColor_10.Equals(brush_Window) Then Me(dispIndx).ImmColor_10 = brush_Error
                            Case 11
                                If Me(dispIndx).ImmColor_11.Equals(brush_Window) Then Me(dispIndx).ImmColor_11 = brush_Error
                            Case 12
                                If Me(dispIndx).ImmColor_12.Equals(brush_Window) Then Me(dispIndx).ImmColor_12 = brush_Error
                            Case 13
                                If Me(dispIndx).ImmColor_13.Equals(brush_Window) Then Me(dispIndx).ImmColor_13 = brush_Error
                            Case 14
                                If Me(dispIndx).ImmColor_14.Equals(brush_Window) Then Me(dispIndx).ImmColor_14 = brush_Error
                            Case 15
                                If Me(dispIndx).ImmColor_15.Equals(brush_Window) Then Me(dispIndx).ImmColor_15 = brush_Error
                            Case 16
                                If Me(dispIndx).ImmColor_16.Equals(brush_Window) Then Me(dispIndx).ImmColor_16 = brush_Error
                            Case 17
                                If Me(dispIndx).ImmColor_17.Equals(brush_Window) Then Me(dispIndx).ImmColor_17 = brush_Error
                            Case 18
                                If Me(dispIndx).ImmColor_18.Equals(brush_Window) Then Me(dispIndx).ImmColor_18 = brush_Error
                        End Select

                    Next i
                End If
                r = 33
                ' Sets the row colour by priority: exemption first, then a deferral not yet due,
                ' then non-compliance, then any next-due shot, and otherwise the default brush.
                ' Each branch also raises its matching out flag.
                If hasExemption Then
                    Me(dispIndx).ImmColor = brush_Acceptable
                    out_hasExemption = True
                ElseIf hasNextDue AndAlso exempDeferDate > assess_dat Then
                    'If vaccine deferred, but not yet due show (green)
                    Me(dispIndx).ImmColor = brush_Required
                    out_hasNextDue = True   'There is a next due immunization
                ElseIf hasNonComp Then
                    Me(dispIndx).ImmColor = brush_Error
                    out_hasNonComp = True
                ElseIf hasNextDue Then
                    Me(dispIndx).ImmColor = brush_Required
                    out_hasNextDue = True   'There is a next due immunization
                Else
                    Me(dispIndx).ImmColor = clsRGB.ConvertHex2Brush("#FFF5F5F5")
                End If
                ' Raises the next-due flag even when an earlier branch, such as an exemption,
                ' chose the row colour.
                If hasNextDue Then out_hasNextDue = True   'There is a next due immunization

                SafeNativeMethods.Do_Events()

            Next dispIndx
            r = 34
        Catch ex As Exception
            ' HandleError decides whether to rethrow. The bare Throw keeps the original exception
            ' and stack. When it does not rethrow, the rows already processed keep their values
            ' and the rest are left as they were.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Notify_Continue, 235537,
                  "Error determining immunizations summary (location=" & r.ToString() & ").",
                  ex, "No remedy is available.", "dispImms:Load")
            If rethrow Then
                Throw
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds only the row whose ImmCode equals imm_Cod. The deferral comes straight from the
    ''' record's Deferral_Date, and any non-blank Exemption counts. The row's NumRequired bounds the
    ''' highlighting, and no out flags are returned. When the student has no records, it returns
    ''' before init is called, so the row keeps its old values.
    ''' </summary>
    Public Sub Load1(ByRef studRec As Student, assess_dat As DateTime, imm_Cod As Integer)

        Dim tmpReason As String
        Dim useBrush As SolidColorBrush
        Dim numReqd, rowIndx, i, cntImms As Integer
        Dim lastImm As Integer = studRec.Immunz.Count() - 1
        Dim max_shots As Integer = 18
        Dim r As Integer = 0
        Try
            r = 1
            If lastImm < 0 Then Exit Sub

            'Determine needed columns based on most shots needed & if any immunizations were given
            studRec.Immunz.Sort()

            'Determine immunization series for vaccine
            r = 2
            For rowIndx = 0 To Me.Count() - 1
                r = 7
                ' Stops after the first matching row (see Exit For below). Rows with other codes
                ' are left untouched.
                If imm_Cod = Me(rowIndx).ImmCode Then
                    Dim hasNextDue, hasExemption, hasNonComp As Boolean
                    hasNextDue = False      'must init
                    hasExemption = False
                    hasNonComp = False
                    ' Clears this row's earlier values before refilling it, because only the slots
                    ' with matching records are written below.
                    Me(rowIndx).init()
                    r = 8
                    If Me(rowIndx).IsRequired Then
                        r = 9
                        r = 10
                        numReqd = Me(rowIndx).NumRequired
                    Else
                        numReqd = 0
                    End If

                    'Check if this vaccine's immunization is given
                    r = 11
                    ' Recounts the records after the sort, before scanning them.
                    lastImm = studRec.Immunz.Count - 1
                    For i = 0 To lastImm
                        With studRec.Immunz
                            If imm_Cod = .Item(i).Immuniz_Code Then
                                'We have a match (same vaccine code)
                                r = 12
                                useBrush = brush_Window
                                If .Item(i).Immunized_On > New DateTime(1970, 1, 1) Then
                                    r = 13
                                    tmpReason = .Item(i).Immunized_On.ToString("M/dd/yyyy")
                                    If imm_Cod = 1004 Then
                                        'If this is a PPD type test, display results
                                        r = 14
                                        tmpReason &= Set_Imm_Result(studRec.Immunz.Item(i).Imm_Result, False)
                                        If tmpReason.EndsWith("+") Then useBrush = brush_Error
                                    End If
                                    'Display displayed dose/treatment number
                                    r = 15
                                    If .Item(i).Treatment_No < 1 OrElse .Item(i).Treatment_No > max_shots Then
                                        'Ignore data outside immunization columns displayed
                                        r = 16
                                    Else
                                        'Set value into summary grid
                                        If .Item(i).Immunized_On < studRec.Date_of_Birth Then
                                            r = 17
                                            useBrush = brush_Error
                                            hasNonComp = True
                                        End If
                                        r = 18
                                        Select Case .Item(i).Treatment_No
                                            Case 1
                                                Me(rowIndx).ImmDate_1 = tmpReason
                                                Me(rowIndx).ImmColor_1 = useBrush
                                            Case 2
                                                Me(rowIndx).ImmDate_2 = tmpReason
                                                Me(rowIndx).ImmColor_2 = useBrush
                                            Case 3
                                                Me(rowIndx).ImmDate_3 = tmpReason
                                                Me(rowIndx).ImmColor_3 = useBrush
                                            Case 4
                                                Me(rowIndx).ImmDate_4 = tmpReason
                                                Me(rowIndx).ImmColor_4 = useBrush
                                            Case 5
                                                Me(rowIndx).ImmDate_5 = tmpReason
                                                Me(rowIndx).ImmColor_5 = useBrush
                                            Case 6
                                                Me(rowIndx).ImmDate_6 = tmpReason
                                                Me(rowIndx).ImmColor_6 = useBrush
                                            Case 7
                                                Me(rowIndx).ImmDate_7 = tmpReason
                                                Me(rowIndx).ImmColor_7 = useBrush
                                            Case 8
                                                Me(rowIndx).ImmDate_8 = tmpReason
                                                Me(rowIndx).ImmColor_8 = useBrush
                                            Case 9
                                                Me(rowIndx).ImmDate_9 = tmpReason
                                                Me(rowIndx).ImmColor_9 = useBrush
                                            Case 10
                                                Me(rowIndx).ImmDate_10 = tmpReason
                                                Me(rowIndx).ImmColor_10 = useBrush
                                            Case 11
                                                Me(rowIndx).ImmDate_11 = tmpReason
                                                Me(rowIndx).ImmColor_11 = useBrush
                                            Case 12
                                                Me(rowIndx).ImmDate_12 = tmpReason
                                                Me(rowIndx).ImmColor_12 = useBrush
                                            Case 13
                                                Me(rowIndx).ImmDate_13 = tmpReason
                                                Me(rowIndx).ImmColor_13 = useBrush
                                            Case 14
                                                Me(rowIndx).ImmDate_14 = tmpReason
                                                Me(rowIndx).ImmColor_14 = useBrush
                                            Case 15
                                                Me(rowIndx).ImmDate_15 = tmpReason
                                                Me(rowIndx).ImmColor_15 = useBrush
                                            Case 16
                                                Me(rowIndx).ImmDate_16 = tmpReason
                                                Me(rowIndx).ImmColor_16 = useBrush
                                            Case 17
                                                Me(rowIndx).ImmDate_17 = tmpReason
                                                Me(rowIndx).ImmColor_17 = useBrush
                                            Case 18
                                                Me(rowIndx).ImmDate_18 = tmpReason
                                                Me(rowIndx).ImmColor_18 = useBrush
                                        End Select
                                    End If
                                End If

                                r = 19
                                If .Item(i).Deferral_Date > New DateTime(1970, 1, 1) Then
                                    r = 20
                                    Me(rowIndx).DeferralDate = .Item(i).Deferral_Date.ToString("M/dd/yyyy")
                                    ' The deferral date is always shown, but it counts as next-due
                                    ' only when it falls on or after the assessment date.
                                    hasNextDue = (.Item(i).Deferral_Date >= assess_dat)
                                Else
                                    If .Item(i).Exemption.Trim().ToUpper.StartsWith("CONSCI") OrElse
                                      .Item(i).Exemption.Trim().ToUpper.StartsWith("RELIG") Then
                                        ' For conscience or religious exemptions, the shown date
                                        ' is Exemption_Date plus ConsExmptMos months, counted only
                                        ' from 9/1/2003 on, as in Load.
                                        If ImmRex.ConsExmptMos() > 0 AndAlso .Item(i).Exemption_Date >= New DateTime(2003, 9, 1) Then
                                            Me(rowIndx).DeferralDate = .Item(i).Exemption_Date.AddMonths(ImmRex.ConsExmptMos()).ToString("M/dd/yyyy")
                                        End If
                                    End If
                                End If

                                r = 21
                                ' Any non-blank exemption text counts as an exemption here. Load
                                ' instead also requires Get_Exemption or a later deferral date.
                                If .Item(i).Exemption.Trim.Length > 0 Then
                                    'There is an exemption
                                    r = 22
                                    hasExemption = True
                                    Me(rowIndx).Exemption = .Item(i).Exemption.Trim()
                                    r = 23
                                    If .Item(i).Exemption_Date > New DateTime(1970, 1, 1) Then
                                        r = 24
                                        Me(rowIndx).ExemptionDate = .Item(i).Exemption_Date.ToString("M/dd/yyyy")
                                    End If
                                End If
                            End If
                        End With
                        r = 25
                        SafeNativeMethods.Do_Events()
                    Next i

                    r = 26
                    If Me(rowIndx).IsRequired Then
                        r = 28
                        cntImms = Immunz_Reqs.Get_Reqs(imm_Cod).Check_ImmSeries(studRec.Immunz, studRec.Gender, studRec.Date_of_Birth,
                                                          SharedFns.Calc_Grade(studRec.Yr_Started_K, assess_dat), assess_dat)
                        'Convert values from previous set so they can be used with following
                        r = 29
                        ' Uses the same mapping as Load: a code of 0 or more gives 20, -1 to -3
                        ' gives 1, and any other code gives Abs(code + 10) Mod 20 with a floor of
                        ' 1. Here, negative codes do not set non-compliance by themselves; only a
                        ' highlighted cell does.
                        Select Case cntImms
                            Case Is >= 0
                                cntImms = 20    'satisfied (ok or exempt)
                            Case -3 To -1
                                'satisfied (ok or exempt)
                                cntImms = 1
                            Case Else
                                cntImms = Math.Abs(cntImms + 10) Mod 20
                                If cntImms < 1 Then cntImms = 1
                        End Select
                        'Don't allow display of too many immunization shots columns for PPD with read/mantoux
                        If numReqd > max_shots Then numReqd = max_shots
                        For i = cntImms To numReqd
                            r = 30
                            Select Case i
                                Case 1
                                    ' In a one-line If, every statement joined by ":" depends on
                                    ' the condition. So hasNonComp is set only when a blank cell
                                    ' is actually turned red.
                                    If Me(rowIndx).ImmColor_1.Equals(brush_Window) Then Me(rowIndx).ImmColor_1 = brush_Error : hasNonComp = True
                                Case 2
                                    If Me(rowIndx).ImmColor_2.Equals(brush_Window) Then Me(rowIndx).ImmColor_2 = brush_Error : hasNonComp = True
                                Case 3
                                    If Me(rowIndx).ImmColor_3.Equals(brush_Window) Then Me(rowIndx).ImmColor_3 = brush_Error : hasNonComp = True
                                Case 4
                                    If Me(rowIndx).ImmColor_4.Equals(brush_Window) Then Me(rowIndx).ImmColor_4 = brush_Error : hasNonComp = True
                                Case 5
                                    If Me(rowIndx).ImmColor_5.Equals(brush_Window) Then Me(rowIndx).ImmColor_5 = brush_Error : hasNonComp = True
                                Case 6
                                    If Me(rowIndx).ImmColor_6.Equals(brush_Window) Then Me(rowIndx).ImmColor_6 = brush_Error : hasNonComp = True
                                Case 7
                                    If Me(rowIndx).ImmColor_7.Equals(brush_Window) Then Me(rowIndx).ImmColor_7 = brush_Error : hasNonComp = True
                                Case 8
                                    If Me(rowIndx).ImmColor_8.Equals(brush_Window) Then Me(rowIndx).ImmColor_8 = brush_Error : hasNonComp = True
                                Case 9
                                    If Me(rowIndx).ImmColor_9.Equals(brush_Window) Then Me(rowIndx).ImmColor_9 = brush_Error : hasNonComp = True
                                Case 10
                                    If Me(rowIndx).ImmColor_10.Equals(brush_Window) Then Me(rowIndx).ImmColor_10 = brush_Error : hasNonComp = True
                                Case 11
                                    If Me(rowIndx).ImmColor_11.Equals(brush_Window) Then Me(rowIndx).ImmColor_11 = brush_Error : hasNonComp = True
                                Case 12
                                    If Me(rowIndx).ImmColor_12.Equals(brush_Window) Then Me(rowIndx).ImmColor_12 = brush_Error : hasNonComp = True
                                Case 13
                                    If Me(rowIndx).ImmColor_13.Equals(brush_Window) Then Me(rowIndx).ImmColor_13 = brush_Error : hasNonComp = True
                                Case 14
                                    If Me(rowIndx).ImmColor_14.Equals(brush_Window) Then Me(rowIndx).ImmColor_14 = brush_Error : hasNonComp = True
                                Case 15
                                    If Me(rowIndx).ImmColor_15.Equals(brush_Window) Then Me(rowIndx).ImmColor_15 = brush_Error : hasNonComp = True
                                Case 16
                                    If Me(rowIndx).ImmColor_16.Equals(brush_Window) Then Me(rowIndx).ImmColor_16 = brush_Error : hasNonComp = True
                                Case 17
                                    If Me(rowIndx).ImmColor_17.Equals(brush_Window) Then Me(rowIndx).ImmColor_17 = brush_Error : hasNonComp = True
                                Case 18
                                    If Me(rowIndx).ImmColor_18.Equals(brush_Window) Then Me(rowIndx).ImmColor_18 = brush_Error : hasNonComp = True
                            End Select

                        Next i
                    End If
                    r = 33
                    ' Next-due takes priority here, ahead of an exemption. Load uses the opposite
                    ' order.
                    If hasNextDue Then
                        Me(rowIndx).ImmColor = brush_Required
                    ElseIf hasExemption Then
                        Me(rowIndx).ImmColor = brush_Acceptable
                    ElseIf hasNonComp Then
                        Me(rowIndx).ImmColor = brush_Error
                    Else
                        Me(rowIndx).ImmColor = clsRGB.ConvertHex2Brush("#FFF5F5F5")
                    End If
                    SafeNativeMethods.Do_Events()
                    ' Row codes are taken to be unique, so the search ends at the first match.
                    Exit For
                End If
            Next rowIndx

            r = 34
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Notify_Continue, 235537,
                  "Error determining immunizations summary (location=" & r.ToString() & ").",
                  ex, "No remedy is available.", "dispImms:Load1")
            If rethrow Then
                Throw
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Get returns True only if every row is enabled, which includes an empty list. Set applies one
    ''' value to all rows, then refreshes the combo box's items so it redraws the changed flags.
    ''' </summary>
    Public Property AllEnabled(cbo As ComboBox) As Boolean
        Get
            For Each item As dispImm In Me
                If Not item.IsEnabled Then Return False
            Next
            Return True

        End Get
        Set(ByVal value As Boolean)
            For Each item As dispImm In Me
                item.IsEnabled = value
            Next
            cbo.Items.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Works the same as the ComboBox overload, but refreshes a ListView's items.
    ''' </summary>
    Public Property AllEnabled(lv As ListView) As Boolean
        Get
            For Each item As dispImm In Me
                If Not item.IsEnabled Then Return False
            Next
            Return True
        End Get
        Set(ByVal value As Boolean)
            For Each item As dispImm In Me
                item.IsEnabled = value
            Next
            lv.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Returns the number of rows held in the base collection.
    ''' </summary>
    Public Function Count() As Integer Implements IdispList.Count
        Return MyBase.Count()
    End Function

    ''' <summary>
    ''' Counts the rows whose IsSelected is True. An empty list gives 0.
    ''' </summary>
    Public Function CountSelected() As Integer Implements IdispList.CountSelected
        Dim cnt As Integer = 0
        For Each dispImm As dispImm In Me
            If dispImm.IsSelected Then cnt += 1
        Next dispImm
        Return cnt
    End Function

    Public Sub deSelectAll() Implements IdispList.deSelectAll
        For Each dispImm As dispImm In Me
            dispImm.IsSelected = False
        Next dispImm
    End Sub
    ''' <summary>
    ''' Clears every selection, then refreshes the combo box items so the change is redrawn.
    ''' </summary>
    Public Sub deSelectAll(cbo As ComboBox) Implements IdispList.deSelectAll
        For Each dispImm As dispImm In Me
            dispImm.IsSelected = False
        Next dispImm
        cbo.Items.Refresh()
    End Sub
    ''' <summary>
    ''' Clears every selection, then refreshes the list view items so the change is redrawn.
    ''' </summary>
    Public Sub deSelectAll(lv As ListView) Implements IdispList.deSelectAll
        For Each dispImm As dispImm In Me
            dispImm.IsSelected = False
        Next dispImm
        lv.Items.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the index of the first selected row in the current order, or -1 when no row is
    ''' selected.
    ''' </summary>
    Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
        For i As Integer = 0 To Me.Count() - 1
            If Me(i).IsSelected Then Return i
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Only the search text is trimmed. Each row's Text is compared as it stands, ignoring case
    ''' with invariant-culture rules, so a row whose Text has spaces around it never matches.
    ''' </summary>
    Public Function Get_Index(txt As String) As Integer Implements IdispList.Get_Index
        txt = txt.Trim()
        For i As Integer = 0 To Me.Count() - 1
            If String.Compare(txt, Me(i).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return i
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Never returns Nothing. When no row has the code, it returns a new dispImm that is not part
    ''' of this list, so changes to it do not show in the list.
    ''' </summary>
    Public Function Get_Item(immcod As Short) As dispImm
        For i As Integer = 0 To Me.Count() - 1
            If Me(i).ImmCode = immcod Then Return Me(i)
        Next i
        Return New dispImm()
    End Function
    Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
        '------------------------------------------
        'Routine to put checked items at the top of the list
        '------------------------------------------
        Dim chk_cntr As Integer = 0
        ' Moving a checked row from i to an earlier position shifts only the rows between them, so
        ' the loop index stays valid. Both the checked and unchecked groups keep their relative
        ' order. For example, [A,B,C,D,E] with C and E checked becomes [C,A,B,D,E], then
        ' [C,E,A,B,D].
        For i As Integer = 0 To Me.Count() - 1
            If Me(i).IsChecked Then
                If i > chk_cntr Then
                    Dim dispImm As dispImm = Me(i)
                    Me.RemoveAt(i)
                    Me.Insert(chk_cntr, dispImm)
                End If
                chk_cntr += 1
            End If
        Next
    End Sub

    Public Sub SetChecked(indx As Integer, bool As Boolean) Implements IdispList.SetChecked
        If indx >= 0 AndAlso indx < Me.Count() Then
            Me(indx).IsChecked = bool
            ' The list is re-sorted straight away, so indx may point to a different row after this
            ' call.
            SortByChecked()
        End If
    End Sub
    Public Sub SetSelected(indx As Integer, bool As Boolean) Implements IdispList.SetSelected
        If indx >= 0 AndAlso indx < Me.Count() Then
            Me(indx).IsSelected = bool
            ' The list is re-sorted straight away, so indx may point to a different row after this
            ' call.
            SortBySelected()
        End If
    End Sub
    '=========================================
    'Sort by move items with status to top
    '=========================================
    Public Sub SortByChecked() Implements IdispList.SortByChecked
        ' Uses the same stable move-to-top as PutChecks2Top, but edits Me.Items directly. No
        ' collection-change notifications are raised, so bound controls need a refresh to show the
        ' new order.
        Dim checked_cntr As Integer = 0
        For i As Integer = 0 To Me.Items.Count - 1
            If Me.Items(i).IsChecked Then
                If checked_cntr < i Then
                    Dim dispImm As dispImm = Me.Items(i)
                    Me.Items.RemoveAt(i)
                    Me.Items.Insert(checked_cntr, dispImm)
                End If
                checked_cntr += 1
            End If
        Next i
    End Sub

    Public Sub SortByField(fldName As String,
                  Optional noReverse As Boolean = False) Implements IdispList.SortByField
        'Sort and reverse sort items based on a field in the item

        Static lastFld As String = ""
        Static reversed As Boolean = False
        Dim i, limit As Integer
        Dim allString As Boolean = False
        Dim intARs() As Integer
        Dim wrkImms As dispImms
        Dim dispImm As dispImm

        Try
            limit = Me.Items.Count - 1
            ' Lists with fewer than 2 rows are not sorted. Finally still runs, so lastFld becomes
            ' fldName even on this exit.
            If limit < 1 Then Exit Sub 'if 1 or less - no need to sort
            'The reverse sort will just reverse the current order
            '  The net effect is just reverse values without re-sorting (faster)
            If fldName = "Put_Checks2Top" Then
                Me.PutChecks2Top()
                fldName = lastFld & "*" 'Force non reverse on successive loop
                Exit Sub
            End If
            ' A blank field name sorts by IsChecked. Setting lastFld to "XXX" means it can never
            ' match, which forces a fresh sort rather than a reverse.
            If fldName.Trim.Length = 0 Then
                fldName = "IsChecked"
                lastFld = "XXX"
            End If
            ' Asking for the same field again, without noReverse, reverses the current order
            ' instead of sorting again.
            If fldName = lastFld AndAlso
                  Not noReverse Then
ReverseSort:
                ' Each pass takes the last row and inserts it at limit - i. For [A,B,C,D], the
                ' passes give [D,A,B,C], then [D,C,A,B], then [D,C,B,A]. Me.Items is edited
                ' directly, so no notifications are raised.
                For i = limit To 1 Step -1
                    'The net effect of reversing the sort is just reversing the items
                    dispImm = Me.Items(limit)
                    Me.Items.RemoveAt(limit)
                    Me.Items.Insert(limit - i, dispImm)
                Next i
                reversed = Not reversed
                Exit Sub
            End If
            ' This is only True just after a Put_Checks2Top call on the same field. The sort below
            ' may then re-apply a reversal.
            If fldName = lastFld.Replace("*", "") Then allString = True

            ' Both arrays have limit + 1 entries, one sort key per row.
            Dim avals(limit) As String
            ReDim intARs(limit)
            Select Case fldName.ToUpper()
                Case "ISCHECKED"
                    ' Booleans and dates go through helper formatters so that their string order
                    ' follows their value order.
                    For i = 0 To limit : avals(i) = fmtBool4Sort(Me(i).IsChecked) : Next i
                Case "ISENABLED"
                    For i = 0 To limit : avals(i) = fmtBool4Sort(Me(i).IsEnabled) : Next i
                Case "ISSELECTED"
                    For i = 0 To limit : avals(i) = fmtBool4Sort(Me(i).IsSelected) : Next i
                Case "TEXT"
                    For i = 0 To limit : avals(i) = Me(i).Text : Next i
                Case "IMMCODE"
                    ' Zero-padding makes string order match number order, so code 12 becomes
                    ' "0012" and sorts before "0100".
                    For i = 0 To limit : avals(i) = Me(i).ImmCode.ToString("0000") : Next i
                Case "IMMTYPE"
                    For i = 0 To limit : avals(i) = Me(i).ImmType : Next i
                Case "ISREQUIRED"
                    For i = 0 To limit : avals(i) = fmtBool4Sort(Me(i).IsRequired) : Next i
                Case "NUMREQUIRED"
                    For i = 0 To limit : avals(i) = Me(i).NumRequired.ToString("00") : Next i
                Case "DEFERRALDATE"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).DeferralDate) : Next i
                Case "EXEMPTION"
                    For i = 0 To limit : avals(i) = Me(i).Exemption : Next i
                Case "EXEMPTIONDATE"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ExemptionDate) : Next i
                Case "REASON"
                    For i = 0 To limit : avals(i) = Me(i).Reason : Next i
                Case "IMMDATE_1"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_1) : Next i
                Case "IMMDATE_2"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_2) : Next i
                Case "IMMDATE_3"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_3) : Next i
                Case "IMMDATE_4"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_4) : Next i
                Case "IMMDATE_5"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_5) : Next i
                Case "IMMDATE_6"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_6) : Next i
                Case "IMMDATE_7"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_7) : Next i
                Case "IMMDATE_8"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_8) : Next i
                Case "IMMDATE_9"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_9) : Next i
                Case "IMMDATE_10"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_10) : Next i
                Case "IMMDATE_11"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_11) : Next i
                Case "IMMDATE_12"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_12) : Next i
                Case "IMMDATE_13"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_13) : Next i
                Case "IMMDATE_14"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_14) : Next i
                Case "IMMDATE_15"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_15) : Next i
                Case "IMMDATE_16"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_16) : Next i
                Case "IMMDATE_17"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_17) : Next i
                Case "IMMDATE_18"
                    For i = 0 To limit : avals(i) = fmtDate4Sort(Me(i).ImmDate_18) : Next i
                Case Else
                    ' For an unknown field, it beeps and sets the "Oopsy" marker, so Finally
                    ' leaves lastFld unchanged and no rows are moved.
                    SoundBeep()
                    fldName = "Oopsy"
                    Exit Sub
            End Select

            ' After this call, intARs(i) is read as the original index of the row that belongs at
            ' position i.
            Sort_strs(avals, intARs)
            ' Holds the rows in their new order while the list is cleared. The rows themselves are
            ' not copied.
            wrkImms = New dispImms
            For i = 0 To limit
                wrkImms.Add(Me(intARs(i)))
            Next i
            ' Clear and MyBase.Add go through the collection, so bound views are notified of the
            ' rebuilt order.
            Me.Clear()
            For i = 0 To limit
                MyBase.Add(wrkImms(i))
            Next i
            ' After a Put_Checks2Top, a new sort on the same field is reversed again when the
            ' previous direction was reversed, and that flips reversed.
            If allString AndAlso Not noReverse AndAlso
                  reversed Then GoTo ReverseSort
            ' After a fresh sort, reversed is True, and the next call on the same field reverses
            ' the order and flips it back.
            reversed = True
            Exit Sub

        Catch
            ' Any error stops the sort without reporting it, and the rows are left as they were at
            ' that point. Finally still records the field name.
            Exit Sub
        Finally
            If fldName <> "Oopsy" Then lastFld = fldName
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected rows to the top in the same stable way as SortByChecked, also editing
    ''' Me.Items directly without notifications.
    ''' </summary>
    Public Sub SortBySelected() Implements IdispList.SortBySelected
        Dim selected_cntr As Integer = 0
        For i As Integer = 0 To Me.Items.Count - 1
            If Me.Items(i).IsSelected Then
                If selected_cntr < i Then
                    Dim dispImm As dispImm = Me.Items(i)
                    Me.Items.RemoveAt(i)
                    Me.Items.Insert(selected_cntr, dispImm)
                End If
                selected_cntr += 1
            End If
        Next i
    End Sub

End Class
