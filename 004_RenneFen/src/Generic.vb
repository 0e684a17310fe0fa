' Shared helpers for a school health-records program: they seed default user rows, extend grade
' pickers from the range of student start years, rebuild user access-level strings, mark repeated
' screenings as completed, run the sliding-scale dose dialog, turn free-text weekday frequencies
' into short codes, choose a backup folder, delete a to-do row, and save or reset DataGrid state.
' Most database helpers report failure through errhdlr.HandleError. Its answer goes into the
' module-level rethrow flag, which decides whether the exception is rethrown or the routine
' returns its failure value. Option Compare Text makes the VB = and <> string comparisons and the
' string Select Case below case-insensitive; .NET methods such as Contains and Replace are not
' affected.
Option Compare Text

#Region " Imports "

Imports System.IO
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.NAV_DateTime
Imports RenneFen.ProjStuf
Imports DorvaLor

#End Region

<System.Runtime.InteropServices.ComVisible(False)>
Partial Module Generic

#Region " DB  Configuration"

    ''' <summary>
    ''' Returns True once DB_Add stores the new users. It returns False only when the error handler
    ''' handles a failure and asks for no rethrow. An administrator session gets a system user on
    ''' school 999; any other session gets a user for the given school's nurse.
    ''' </summary>
    Function AddDfltUsers(ByVal schlRec As School) As Boolean

        Dim myUsers As New NA_Users
        Dim User As New NA_User

        With User
            If NA_Globals.IsAdministrator Then       ' 6/12/11
                .School_No = 999
                .Initials = "SYS"
                .Password = "queen bee"
            Else
                .School_No = schlRec.School_No
                .Initials = schlRec.Nurse_Initials
                .Password = "happynurse"
            End If
            .DateAdded = DateTime.Now
            .User_Name = schlRec.Nurse_Name
            ' The two Replace calls turn every 0 and 1 digit into 2, so each section is left with
            ' nothing but 2s. For example, "CV_22110" is stored as "CV_22222".
            Dim lvl As String = "App_2 CV_22110 SI_22211022211 ADM_22211112211 PDA_2"
            .Access_Level = lvl.Replace("0", "2").Replace("1", "2")
            .PswdChangeDate = .DateAdded
        End With    'User

        myUsers.Add(User)
        User = Nothing

        ' A second "Helper" user is added only for SysAdmin or StandAlone sessions. Its access
        ' string is stored exactly as written, without the digit replacement.
        If CurrentUser = UserType.SysAdmin OrElse CurrentUser = UserType.StandAlone Then
            User = New NA_User
            With User
                If CurrentUser = UserType.SysAdmin Then
                    .School_No = 999
                Else
                    .School_No = schlRec.School_No
                End If
                .Initials = "***"
                .DateAdded = DateTime.Now
                .User_Name = "Helper"
                .Access_Level = "App_2 CV_22110 SI_22211022211 ADM_22211112211 PDA_2"
                .Password = "thank you"
                .PswdChangeDate = .DateAdded
            End With    'User

            myUsers.Add(User)
            User = Nothing
        End If

        Try
            myUsers.DB_Add()
            Return True

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Reset, 235485,
                                          "Error updating the Users table." & CRLF & ex.Message, ex,
                                          "No remedy is available.", "Generic:AddDfltUsers")
            If rethrow Then
                Throw
            End If

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Widens a grade combobox so it covers every grade implied by the earliest and latest
    ''' Yr_Started_K of the selected schools, keeping the items in ascending grade order. Existing
    ''' items are kept; new grades are added after the last item and before the first.
    ''' </summary>
    Sub AddInArchiveGrades(ByRef cbo As ComboBox)

        Dim strSQL As String
        Dim dr As SqlClient.SqlDataReader = Nothing

        Try
            '''' Grades ''''
            strSQL = "Select Max(Yr_Started_K), Min(Yr_Started_K) From "
            strSQL &= "Students (Nolock) Where Yr_Started_K > 1976"
            strSQL &= " And " & allSchls.SQLStmt_Schools("")
            dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, strSQL)

            Dim gr As Integer
            Dim yrStart_min As Integer
            Dim yrStart_max As Integer

            If dr.HasRows Then
                ' Exit Sub still passes through Finally, so the reader is closed on this path too.
                If dr.Read Then
                    yrStart_min = CatchNullS(dr, 0)
                    yrStart_max = CatchNullS(dr, 1)
                Else
                    Exit Sub
                End If
                ' Both start years are turned into grades with Calc_Grade. From here on,
                ' yrStart_min and yrStart_max hold grade numbers, not years.
                yrStart_min = Calc_Grade(yrStart_min)
                yrStart_max = Calc_Grade(yrStart_max)
                If uiTrace Then Logit.LogMulti("Generic:AddInArchiveGrades-Grade range: " &
                                                yrStart_min.ToString & "-" & yrStart_max.ToString)

                If cbo.Items.Count > 0 Then
                    gr = Convert_Grade(Get_cbo_Text(cbo, cbo.Items.Count - 1))
                Else
                    ' With an empty list, -4 makes the upward loop start at grade -3.
                    gr = -4     ' Prev_gr
                End If

                ' Add any higher grades_LatestScrns] not currently in the combobox.
                If yrStart_max > gr Then
                    ' Example: items run from grade 0 to 5 and the maximum grade is 7. The loop
                    ' appends 6 and then 7.
                    For grd As Integer = gr + 1 To yrStart_max
                        cbo.Items.Add(Convert_Grade(grd))
                    Next
                End If

                Dim ndx As Integer = 0

                If cbo.Items.Count > 0 Then
                    gr = Convert_Grade(Get_cbo_Text(cbo, 0))
                    ' When the first item's grade is below -3 and other items follow, that item
                    ' stays at the top and lower grades are inserted after it, at index 1.
                    If gr < -3 AndAlso cbo.Items.Count > 1 Then
                        ndx = 1
                        gr = Convert_Grade(Get_cbo_Text(cbo, 1))
                    End If
                Else
                    ' 30 is only reached when the list is still empty. The downward loop then
                    ' starts at 29.
                    gr = 30     ' next_gr
                End If

                ' Add one to any lower grades_LatestScrns
                If yrStart_min < gr Then
                    ' Each pass inserts at the same index, so each lower grade lands in front of
                    ' the one before it. With a first item of grade 0 and a minimum of -2, -1 is
                    ' inserted and then -2, giving -2, -1, 0.
                    For grd As Integer = gr - 1 To yrStart_min Step -1
                        If cbo.Items.Count > ndx Then
                            Insert_cbo_Item(cbo, ndx, Convert_Grade(grd))
                        Else
                            Add_cbo_Item(cbo, Convert_Grade(grd))
                        End If
                    Next
                End If

            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Oops, 235415,
                "Error adding archived grades to combobox.", ex,
                "No remedy is available.", "Generic:AddInArchiveGrades")
            If rethrow Then
                Throw
            End If

        Finally
            DB_Access.CloseDataReader(dr)
        End Try

    End Sub
    ''' <summary>
    ''' ListBox counterpart of the combobox overload, working through the lst helpers. Its downward
    ''' pass also requires the minimum grade to be above -9.
    ''' </summary>
    Sub AddInArchiveGrades(ByRef lst As ListBox)

        Dim strSQL As String
        Dim dr As SqlClient.SqlDataReader = Nothing

        Try
            '''' Grades ''''	
            strSQL = "Select Max(Yr_Started_K), Min(Yr_Started_K) From "
            strSQL &= "Students (Nolock) Where Yr_Started_K > 1976"
            strSQL &= " And " & allSchls.SQLStmt_Schools("")
            dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, strSQL)

            Dim gr As Integer
            Dim yrStart_min As Integer
            Dim yrStart_max As Integer

            If dr.HasRows Then
                If dr.Read Then
                    yrStart_min = CatchNullS(dr, 0)
                    yrStart_max = CatchNullS(dr, 1)
                Else
                    Exit Sub
                End If
                yrStart_min = Calc_Grade(yrStart_min)
                yrStart_max = Calc_Grade(yrStart_max)

                If lst.Items.Count > 0 Then
                    gr = Convert_Grade(Get_lst_ItemText(lst, lst.Items.Count - 1))
                Else
                    gr = -4     ' Prev_gr
                End If
                ' Add any higher grades_LatestScrns] not currently in the combobox.
                If yrStart_max > gr Then
                    For grd As Integer = gr + 1 To yrStart_max
                        Add_lst_Item(lst, Convert_Grade(grd))
                    Next
                End If

                Dim ndx As Integer = 0

                If lst.Items.Count > 0 Then
                    gr = Convert_Grade(Get_lst_ItemText(lst, 0))
                    If gr < -3 AndAlso lst.Items.Count > 1 Then
                        ndx = 1
                        gr = Convert_Grade(Get_lst_ItemText(lst, 1))
                    End If
                Else
                    gr = 30     ' next_gr
                End If

                ' Add one to any lower grades_LatestScrns
                If yrStart_min < gr AndAlso yrStart_min > -9 Then
                    For grd As Integer = gr - 1 To yrStart_min Step -1
                        If lst.Items.Count > ndx Then
                            Insert_lst_Item(lst, ndx, Convert_Grade(grd))
                        Else
                            Add_lst_Item(lst, Convert_Grade(grd))
                        End If
                    Next
                End If

            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Oops, 235416,
                "Error adding archived grades to combobox.", ex,
                "No remedy is available.", "Generic:AddInArchiveGrades")
            If rethrow Then
                Throw
            End If

        Finally
            DB_Access.CloseDataReader(dr)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds each user's Access_Level by passing it through clsPgmAccs, so the stored string
    ''' takes whatever form that class returns. The user's initials are also upper-cased.
    ''' </summary>
    Sub AssurePgmAccessUp2Date(ByRef Usrs As NA_Users)

        Dim ndx As Integer
        Dim pdaLvl As String
        Dim access As clsPgmAccs
        ' The PDA carry-over below runs only when Open_IRpts is Nothing.
        Dim rpts As Boolean = Open_IRpts Is Nothing

        access = New clsPgmAccs
        For usr As Integer = 0 To Usrs.Count - 1
            pdaLvl = ""
            With Usrs.Item(usr)
                .Initials = .Initials.ToUpper
                If rpts Then				   ' 5/28/12
                    ' Extract old PDA access level **_4/2018_4->.Net
                    ndx = .Access_Level.IndexOf("PDA_")
                    If ndx > -1 Then
                        ndx = .Access_Level.IndexOf(" "c, ndx + 1)
                        If ndx > -1 Then
                            pdaLvl = .Access_Level.Substring(ndx).Trim
                        End If
                    End If
                End If
                access.AccessLevel = .Access_Level
                ' Writing to AccessLevel and reading it straight back is how the string gets
                ' rebuilt. The saved tail is appended afterwards, so clsPgmAccs never sees it.
                .Access_Level = access.AccessLevel
                If rpts AndAlso pdaLvl.Length > 0 Then
                    .Access_Level &= " " & pdaLvl.Trim
                End If
            End With    ' usr
        Next    ' usr

    End Sub
    ''' <summary>
    ''' Marks later screenings of the same type as Completed, and runs only when
    ''' NA_Globals.AutoUpdScrn is set. A new group starts whenever Screening_Type differs, ignoring
    ''' case, from the previous record's. The grouping therefore relies on SortMe leaving records of
    ''' one type next to each other.
    ''' </summary>
    Sub AutoUpdateScreenings(ByRef scrns As Screenings)

#Region "Hide"
        '''' This module will search for duplicate screenings and mark the later ones (for the same grade)
        '''' as "Completed".  (It will also mark the "measured" date as being
        '''' equal to the screening given date (if blank))
        '''' The screenings need to be sorted in STUDENT_KEY, DATE SCREEN, SCREEN TYPE order.
        ''''  (Sorted in SQL statement or call scrns.SortMe(1, 3, 2, True).)
#End Region

        If NA_Globals.AutoUpdScrn Then

            Dim grd As Integer
            Dim msmnt As String = ""
            Dim prev_msmnt As String = ""
            Dim prev_dt As Date = #1/1/1980#

            scrns.SortMe(1, 3, 2, True)
            For scrn As Integer = 0 To scrns.Count - 1
                With scrns.Item(scrn)

                    ' On the first record of a group, the type, date and measure (with "+"
                    ' removed) are saved as the baseline for the records that follow.
                    If String.Compare(prev_msmnt, .Screening_Type,
                                      StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                        prev_msmnt = .Screening_Type
                        prev_dt = .Screening_Date
                        msmnt = .Screening_Measure.Replace("+", "")
                        If String.Compare("VISION", .Screening_Type,
                                      StringComparison.InvariantCultureIgnoreCase) = 0 OrElse
                            String.Compare("HEARING", .Screening_Type.ToUpper,
                                      StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            ' The first vision or hearing record of a group is never marked.
                            GoTo NextScrn
                        Else
                            ' For other types, the baseline date becomes the date of the record
                            ' GetClosestScreening returns. The group's first record is skipped
                            ' when no record is found (index below 0) or when that record's date
                            ' matches its own.
                            grd = scrns.GetClosestScreening(Today, 5000, .Screening_Type)
                            If grd < 0 OrElse prev_dt = scrns(grd).Screening_Date Then
                                GoTo NextScrn
                            Else
                                prev_dt = scrns.Item(grd).Screening_Date
                            End If
                        End If
                    End If

                    If String.Compare("VISION", .Screening_Type,
                                      StringComparison.InvariantCultureIgnoreCase) = 0 OrElse
                        String.Compare("HEARING", .Screening_Type.ToUpper,
                                      StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        ' Later vision and hearing records are compared by measure, ignoring "+"
                        ' and case. A changed measure becomes the new baseline and is left
                        ' unmarked. For example, with 20/20 on d1, 20/20+ on d2 and 20/40 on d3,
                        ' only the d2 record is marked.
                        If String.Compare(msmnt, .Screening_Measure.Replace("+", ""),
                                  StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                            msmnt = .Screening_Measure.Replace("+", "")
                            prev_dt = .Screening_Date
                            GoTo NextScrn
                        End If
                    End If

                    ' Any record that gets this far and has a date different from the baseline
                    ' date is marked Completed.
                    If prev_dt <> .Screening_Date Then
                        .Completed = True
                    End If
NextScrn:
                End With    ' scrns
            Next    ' scrn

        End If

    End Sub

    ''' <summary>
    ''' Returns -1 when the routine is already running, when the medicine or dose cannot be found,
    ''' or when it belongs to another student. It returns -2 when the sliding-scale record has
    ''' AutoCalc set. Otherwise it returns the CalcTot that the user confirms in the modal
    ''' SlidingScaleCalc dialog.
    ''' </summary>
    Function CalcSlidingScale(ByVal studKy As Integer, ByVal medKy As Short, medNo As Integer,
                              refSeqNo As Integer, TimeGiven As Integer,
                          Optional bgReading As Integer = 0,
                          Optional carbReading As Integer = 0) As Double

        ' Static, so the flag is shared by every call. Finally clears it even when an early Return
        ' or an exception leaves the Try.
        Static gettingSlide As Boolean
        Dim retVal As Double = -1
        Dim ndx As Integer
        Dim dsgntr As String
        Dim calcMeds As New NAV4_DBAcc.SlidingScale
        Dim slideDose As New MedGenerals
        Dim sldMedDose As New MedDose

        If gettingSlide Then
            Return retVal
        End If

        gettingSlide = True     ' To prevent re-entrancy
        Try
            ' The routine continues only when Get_Meds returns 1. It then reads the first
            ' MedGenerals entry.
            If slideDose.Get_Meds(studKy, medKy, medNo) <> 1 Then
                Return -1
            End If

            ' Get CurrMedDose record for MedNo/DoseNo we want to calculate
            For doseNdx As Integer = slideDose(0).Doses.Count - 1 To 0 Step -1
                ' Doses are matched on the last four digits of Dose_No. For example, Dose_No 30002
                ' matches refSeqNo 2. The scan runs backwards, so the highest-indexed match wins.
                ' When nothing matches, sldMedDose stays the new empty MedDose, and the
                ' Student_Key check below decides the result.
                If slideDose(0).Doses(doseNdx).Dose_No Mod 10000 = refSeqNo Then
                    sldMedDose = slideDose(0).Doses(doseNdx)
                    Exit For
                End If
            Next

            With sldMedDose
                If .Student_Key <> studKy Then
                    Return -1
                End If

                ' Only the first sliding-scale entry is used. With an empty list, calcMeds stays
                ' the new instance and is judged by the Student_Key check.
                For ndx = 0 To .SlideScale.Count - 1
                    calcMeds = .SlideScale(ndx)
                    Exit For
                Next
                If calcMeds.Student_Key <> studKy Then
                    Return -1
                End If

                If calcMeds.AutoCalc Then
                    Return -2
                End If

                Dim slidescaleCalc As New SlidingScaleCalc With
                               {.SlidingScaleRec = calcMeds,
                                .BGReading = bgReading,
                                .CarbReading = carbReading}

                ' Format Description for blood glucose() / carbs(). 
                dsgntr = FmtDose(sldMedDose)
                ' The medicine strength is spliced in just before the first "[". The character
                ' before the bracket is cut out and put back after the strength. So "2 units [BG]"
                ' becomes "2 units, X [BG]", where X is the strength. With no bracket, ", X" is
                ' appended; with a bracket at position 0, X is prefixed with no comma.
                ndx = dsgntr.IndexOf("["c)
                If ndx = -1 Then
                    dsgntr &= ", " & slideDose(0).Strength
                ElseIf ndx = 0 Then
                    dsgntr = slideDose(0).Strength & dsgntr
                Else
                    dsgntr = dsgntr.Substring(0, ndx - 1) &
                        ", " & slideDose(0).Strength & dsgntr.Substring(ndx - 1)
                End If

                slidescaleCalc.ItemDescrip = dsgntr
                slidescaleCalc.AdminTime = TimeGiven
                slidescaleCalc.ShowDialog()

                ' ShowDialog blocks until the dialog closes, so CalcTot is read only after the
                ' user is done.
                retVal = slidescaleCalc.CalcTot
            End With
        Catch ex As Exception
            Logit.LogMulti("Generic.CalcSlidingScale: Error _ " & ex.Message)
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Reset, 235545,
                                                "Error calculating Sliding Scale med dose.", ex,
                                                "No remedy is available.", "Generic.CalcSlidingScale")
            If rethrow Then
                Throw
            End If

        Finally
            gettingSlide = False
        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Returns True when freq names at least one weekday and sets revisd to the short code, or to
    ''' hyphen-joined codes. For example, "MON, WED" becomes "M-W" and "THURSDAY" becomes "Th".
    ''' revisd is always reset to "" first, so a failed check leaves it empty.
    ''' </summary>
    Function Chk_DOW(ByVal freq As String, ByRef revisd As String) As Boolean

        Dim ok As Boolean = False
        revisd = ""

        freq = freq.Trim.ToUpper
        ' Text is upper-cased first. It must then start with M, T, W, F or S; T and S each cover
        ' two days that are told apart by the second letter.
        If freq.Length = 0 OrElse
            "MTWFS".Contains(freq.Substring(0, 1)) = False Then
            Return False
        End If

        Select Case freq.Length
            Case 1  ' M, T, W, ...
                ok = True
                revisd = freq

            Case 2   ' MO, TU, WE, ...
                ' These equality checks fall under Option Compare Text. A two-letter value that
                ' starts with a valid letter but is not listed, such as "MA", returns False.
                If freq = "MO" Then
                    revisd = "M"
                    ok = True
                ElseIf freq = "TU" Then
                    revisd = "T"
                    ok = True
                ElseIf freq = "WE" Then
                    revisd = "W"
                    ok = True
                ElseIf freq = "TH" Then
                    revisd = "Th"
                    ok = True
                ElseIf freq = "FR" Then
                    revisd = "F"
                    ok = True
                ElseIf freq = "SA" Then
                    revisd = "S"
                    ok = True
                ElseIf freq = "SU" Then
                    revisd = "Su"
                    ok = True
                End If

            Case Else   ' MON-TUE, MON-FRI, MON-WED-FRI, ...
                Dim revis1 As String = ""
                ' Commas and spaces become hyphens, so "MON, WED" becomes "MON--WED". The empty
                ' piece between the two hyphens fails its recursive check and is skipped.
                freq = freq.Replace("and", "-").Replace(",", "-").Replace(" ", "-")
                If freq.Contains("-") Then
                    Dim dys() As String = freq.Split("-"c)
                    For ndx As Integer = 0 To dys.GetUpperBound(0)
                        ' Each piece is checked recursively. A piece of three or more letters with
                        ' no hyphen is reduced to its first two letters, so "WED" becomes "WE" and
                        ' then "W".
                        If Chk_DOW(dys(ndx), revis1) Then
                            If revisd.Length > 0 Then
                                revisd &= "-"
                            End If
                            revisd &= revis1
                        End If
                    Next
                    ' Mixed input still passes when any one piece is a day.
                    ok = revisd.Length > 0
                Else
                    ok = Chk_DOW(freq.Substring(0, 2), revisd)
                End If

        End Select

        Return ok

    End Function

    ''' <summary>
    ''' Returns a backup folder ending in a delimiter, or "" when no path can be found. The first
    ''' entry of the DBs_Backup list from the INI file takes priority. Without one, the SQL data
    ''' location for dbName is used, falling back to the Backup folder under uiAppPath_data.
    ''' </summary>
    Function dbSaveLocation(ByVal dbName As String) As String

#Region "Hide"

        ' NOTE: Currently 'pth may be different for the 3 scenarios.  Trust the app.config's location //which//drive
        ' may have changed. And use the rest of the net path.

#End Region

        Dim pth As String = ""
        ' Static, so the list is loaded once and reused. If the INI section is empty, the list
        ' stays empty and is reloaded on every call.
        Static backups As clsOrderedList
        Dim fn As String = ""

        If backups Is Nothing OrElse backups.Count = 0 Then
            backups = New clsOrderedList With {.Name = "DBs_Backup",
                                           .DBType = NA_Globals.DBType,
                                           .IniFile = NA_Globals.IniFile}
            backups.INI_Get("DBs_Backup")
        End If

        If backups.Count = 0 Then
            pth = GetSQLDataLocation(dbName)
            ' A data location that is blank or not an existing directory is replaced by the local
            ' Backup folder.
            If pth.Length = 0 OrElse Directory.Exists(pth) = False Then
                pth = uiAppPath_data & "Backup\"
            End If

        Else
            ' Only the folder part of the first listed backup is kept; the file name split off
            ' into fn is discarded.
            fn = backups(0)
            SharedFns.Split_PthFn(fn, pth, fn)

        End If

        If pth.Length > 0 Then
            pth = SharedFns.EndDelim(pth)
        End If

        Return pth

    End Function

    ''' <summary>
    ''' Deletes the to-do row identified by school, initials and sequence number. Returns True on
    ''' success, and also when Seq_No is below 1, because such a record was never stored. Returns
    ''' False only when a failure is handled without a rethrow.
    ''' </summary>
    Function Delete_To_Do_Rec(ByVal curTD As To_Do) As Boolean

        Dim ok As Boolean = False
        Dim strSQL As String
        Dim tmpI As Integer = 0
        Dim tmpL As Long      ' 2/21/10		

        If curTD.Seq_No < 1 Then
            Return True    'None used. 
        Else
            strSQL = "Delete From To_Do Where"
            strSQL &= " School_No = " & curTD.School_No.ToString
            strSQL &= " And Initials = " & Prep_Fld(curTD.Initials)
            strSQL &= " And Seq_No = " & curTD.Seq_No.ToString
        End If

        Try
            DB_Access.Run_SQL_Cmd(NA_Globals.DBType, strSQL, tmpI, tmpL, 2)
            ok = True
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Reset, 235564,
                                      "Error deleting To-Do record data.", ex,
                                       "No remedy is available.", "To_Do_Edit:Delete_Rec")
            If rethrow Then
                Throw
            End If

        End Try

        Return ok

    End Function

    ''' <summary>
    ''' Commits and then cancels any row edit, then cancels any item edit or pending new row still
    ''' open in the grid's IEditableCollectionView. This leaves the grid with no edit in progress
    ''' before its contents are changed.
    ''' </summary>
    Sub dg_ClearEdits(ByRef dg As DataGrid)

        Try
            dg.CommitEdit()
            dg.CancelEdit()

            Dim view As ComponentModel.IEditableCollectionView = dg.Items
            If view.IsEditingItem Then
                Try
                    view.CancelEdit()
                    'NOTE:  When this call fails, it's because the datagrid wan not bound to an object.
                    '       Clear the datagrid at the end of the Load routine to fix it.
                Catch ex As Exception
                    ' The "CancelEdit is not supported" failure is expected when the grid is not
                    ' bound to objects. Other failures are only logged, and only when uiTrace is
                    ' on.
                    If ex.Message <> "CancelEdit is not supported for the current edit item." AndAlso uiTrace Then
                        Put2LogFile("Generic.dg_ClearEdits Error [" & dg.Name & "]: " & ex.Message)
                    End If
                End Try
            ElseIf view.IsAddingNew Then
                view.CancelNew()
            End If
        Catch ex As Exception
            ' Errors never leave this routine; they are at most logged while tracing.
            If uiTrace Then
                Put2LogFile("Generic.dg_ClearEdits Error [" & dg.Name & "]: " & ex.Message)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as the DataGrid overload, applied to DataGrid_SpedUp.
    ''' </summary>
    Sub dg_ClearEdits(ByRef dg As DataGrid_SpedUp)

        Try
            dg.CommitEdit()
            dg.CancelEdit()

            Dim view As ComponentModel.IEditableCollectionView = dg.Items
            If view.IsEditingItem Then
                Try
                    view.CancelEdit()
                    'NOTE:  When this call fails, it's because the DataGrid_SpedUp was not bound to an object.
                    '       Clear the DataGrid_SpedUp at the end of the Load routine to fix it.
                Catch ex As Exception
                    If ex.Message <> "CancelEdit is not supported for the current edit item." AndAlso uiTrace Then
                        Put2LogFile("Generic.dg_ClearEdits Error [" & dg.Name & "]: " & ex.Message)
                    End If
                End Try
            ElseIf view.IsAddingNew Then
                view.CancelNew()
            End If
        Catch ex As Exception
            If uiTrace Then
                Put2LogFile("Generic.dg_ClearEdits Error [" & dg.Name & "]: " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves column widths for the grid setting named nam as whole numbers, each followed by "|".
    ''' For example, widths 120.4 and 80 are saved as "120|80|".
    ''' </summary>
    Sub dg_Config_Save(ByVal dg As DataGrid, ByVal nam As String)

        Dim wdths As String = ""
        For ndx As Int32 = 0 To dg.Columns.Count - 1
            wdths &= CInt(dg.Columns(ndx).Width.Value).ToString & "|"
        Next

        ' Under Option Compare Text the names match regardless of case. An unlisted name stores
        ' nothing, but settings are still saved.
        Select Case nam
            Case "Admin_dg_ImmReqs"
                My.Settings.Admin_dg_ImmReqs = wdths
            Case "StudentInfo_dg_AA2_Descrip"
                My.Settings.StudentInfo_dg_AA2_Descrip = wdths
            Case "StudentInfo_dg_AA2s"
                My.Settings.StudentInfo_dg_AA2s = wdths
            Case "StudentInfo_dg_IHPs"
                My.Settings.StudentInfo_dg_IHPs = wdths
            Case "StudentInfo_dg_Imms"
                My.Settings.StudentInfo_dg_Imms = wdths
            Case "StudentInfo_dg_MedDose"
                My.Settings.StudentInfo_dg_MedDose = wdths
            Case "StudentInfo_dg_MedTrack"
                My.Settings.StudentInfo_dg_MedTrack = wdths
            Case "StudentInfo_dg_Procs"
                My.Settings.StudentInfo_dg_Procs = wdths
            Case "StudentInfo_dg_ScrnHist"
                My.Settings.StudentInfo_dg_ScrnHist = wdths
            Case "StudentInfo_dg_Spinal"
                My.Settings.StudentInfo_dg_Spinal = wdths
            Case "DaysMedsProcs_dg_MedProcs"
                My.Settings.DaysMedsProcs_dg_MedProcs = wdths
        End Select

        My.Settings.Save()

    End Sub

#End Region

End Module
