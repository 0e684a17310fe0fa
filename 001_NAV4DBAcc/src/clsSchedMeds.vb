Option Compare Text

''' <summary>
''' A generic list of clsSchedMed rows for one day's scheduled medications and procedures. LoadData
''' fills it from the database and from visit logs. AddBlankRec and AddExtraPRNs add empty rows that
''' can take another administration. SortMe reorders the rows in place, and UpdateRec swaps out one
''' student's rows. Rows with Med_Key = -1 come from the Procedures half of the query; all other
''' rows are medications.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class clsSchedMeds
    Inherits System.Collections.Generic.List(Of clsSchedMed)
    ''' <summary>
    ''' Procedure number/text pairs, loaded once per instance. LoadData looks up a procedure row's
    ''' Med_No in this list by Number to build its display name.
    ''' </summary>
    Dim ProcsLst_All As List(Of TxtNum)

    Public Sub New()
        ' Runs for every new instance, including the temporary lists built inside SortMe and
        ' UpdateRec, so each of those also performs this lookup.
        ProcsLst_All = Get_ProcsList(StartDB.NA_Globals.DBType)
    End Sub
    ''' <summary>
    ''' Appends a copy of the row at ind with its administration fields cleared, so another
    ''' administration can be recorded against the same medication or procedure. An index outside
    ''' 0..Count-1 does nothing.
    ''' </summary>
    Public Sub AddBlankRec(ind As Integer, ByRef UserLst As NA_Users)
        Dim newMed As clsSchedMed, doseNo As Integer,
            indx As Integer
        If ind < 0 OrElse ind >= Me.Count Then Exit Sub
        ' The copy starts with every field of the source row, including name, times and dosage,
        ' and the following lines reset only the visit-related ones.
        newMed = Me.Item(ind).Copy(UserLst)
        ' Admin_Time 0 falls outside the 1..2400 window that the other methods treat as
        ' "administered". Visit_No 0 ties the copy to no visit.
        newMed.Admin_Time = 0
        newMed.Admitted_By = ""
        newMed.ReasonMissed = ""
        newMed.Visit_No = 0
        ' The reference number is one past the current maximum, so it is unique in this list. The
        ' list cannot be empty here because ind passed the range check.
        newMed.ReferenceNo = Me.GetHighestRefNo + 1
        ' Dose lookup applies only to medications; procedure rows carry Med_Key -1 from the union
        ' query.
        If newMed.Med_Key > -1 Then
            With New MedDoses
                ' A Med_No above 9999 is reduced by integer division to its leading part before
                ' the lookup. For example, 30012 \ 10000 = 3, while 812 is passed as 812.
                If newMed.Med_No > 9999 Then
                    doseNo = newMed.Med_No \ 10000
                Else
                    doseNo = newMed.Med_No
                End If
                ' Among the doses returned, the first one whose Dose_No equals the full Med_No
                ' supplies the dosage. If none matches, the dosage copied from the source row
                ' stays.
                If .Get_Doses(newMed.Student_Key, newMed.Med_Key, doseNo) > 0 Then
                    For indx = 0 To .Count - 1
                        If .Item(indx).Dose_No = newMed.Med_No Then
                            newMed.Dosage = .Item(indx).Dosage
                            Exit For
                        End If
                    Next indx
                End If
            End With
        End If
        ' The new row goes to the end of the list, not next to its source, so callers that need
        ' grouped order must sort again.
        Me.Add(newMed)
        newMed = Nothing
    End Sub 'AddBlankRec
    ''' <summary>
    ''' After loading, decides which as-needed groups need an extra blank row and adds those rows
    ''' through AddBlankRec. Returns how many rows were added, which LoadData adds to its own
    ''' result.
    ''' </summary>
    Private Function AddExtraPRNs(dat As Date) As Integer
        ' Add_or_Rem holds one signed entry per group key, in the order the keys are first met.
        ' The value is the row index plus 1: positive means "add a blank copy of that row",
        ' negative means "no blank needed". The +1 lets row 0 carry a sign.
        Dim indx As Integer, indx2 As Integer, indx1 As Integer = 0,
            wrkKey As String,
            preExisting_PRNs As New List(Of String), wasted_PRNs As New List(Of String),
            Add_or_Rem As New List(Of Integer), currRec As clsSchedMed
        ' First pass over medication rows whose frequency lacks PRN. Each row is keyed by student,
        ' medication, Med_No and scheduled time, and sorted into the wasted list or the other list
        ' by its ReasonMissed text.
        For indx = 0 To Me.Count - 1
            currRec = Me.Item(indx)
            If Not currRec.Frequency.ToUpper.Contains("PRN") AndAlso
                currRec.Med_Key <> -1 Then
                ' Example key: student 1042, Med_Key 7, Med_No 3, Sched_Time 800 gives
                ' "1042-7-3-800".
                wrkKey = currRec.Student_Key.ToString & "-" &
                        currRec.Med_Key.ToString & "-" &
                        currRec.Med_No.ToString & "-" & currRec.Sched_Time.ToString
                If currRec.ReasonMissed.ToUpper.Contains("WASTE") Then
                    wasted_PRNs.Add(wrkKey)
                Else
                    preExisting_PRNs.Add(wrkKey)
                End If
            End If
            currRec = Nothing
        Next indx
        'Delete any medWaste keys not matching any prn admin keys
        For indx2 = wasted_PRNs.Count - 1 To 0 Step -1
            If Not preExisting_PRNs.Contains(wasted_PRNs.Item(indx2)) Then
                wasted_PRNs.RemoveAt(indx2)
            End If
        Next indx2
        ' The list is reused for the second pass with a shorter key that has no time. Procedures
        ' use student-Med_No and medications use student-Med_Key-Med_No, so each key names a whole
        ' group.
        preExisting_PRNs = New List(Of String)
        For indx = 0 To Me.Count - 1
            currRec = Me.Item(indx)
            If currRec.Med_Key = -1 Then
                wrkKey = currRec.Student_Key.ToString & "-" & currRec.Med_No.ToString
            Else
                wrkKey = currRec.Student_Key.ToString & "-" &
                        currRec.Med_Key.ToString & "-" & currRec.Med_No.ToString
            End If
            ' AndAlso binds tighter than OrElse, so a row enters when it is PRN, its frequency has
            ' neither "1X" nor "X1", and PRN_TimeFrame_OK passes; any row whose ReasonMissed
            ' contains WASTE enters regardless. PRN_TimeFrame_OK is reached only when the earlier
            ' parts are true.
            If Not (currRec.Frequency.ToUpper.Contains("1X") OrElse
                    currRec.Frequency.ToUpper.Contains("X1")) AndAlso
                    currRec.Frequency.ToUpper.Contains("PRN") AndAlso
                    PRN_TimeFrame_OK(currRec.Frequency, currRec.Student_Key, dat, -999,
                        currRec.Med_Key, currRec.Med_No, 2400, currRec.FullName, False) OrElse
                        currRec.ReasonMissed.ToUpper.Contains("WASTE") Then
                ' Each path under the not-found branch adds exactly one Add_or_Rem entry alongside
                ' the new key. Position indx2 in preExisting_PRNs therefore always addresses the
                ' same group's entry in Add_or_Rem.
                indx2 = preExisting_PRNs.IndexOf(wrkKey)
                If indx2 = -1 Then
                    preExisting_PRNs.Add(wrkKey)
                    ' The group's first row is not yet administered and not wasted, so it already
                    ' serves as the blank row; the group is marked negative.
                    If currRec.Admin_Time < 1 OrElse currRec.Admin_Time > 2400 Then
                        If Not currRec.ReasonMissed.ToUpper.Contains("WASTE") Then
                            Add_or_Rem.Add(-(indx + 1))
                            Continue For
                        End If
                    End If
                    ' The first row was administered. If it has no valid scheduled time (a pure
                    ' as-needed entry) or is wasted, a blank may be needed; otherwise the group is
                    ' marked negative.
                    If currRec.Sched_Time < 1 OrElse currRec.Sched_Time > 2400 OrElse
                            currRec.ReasonMissed.ToUpper.Contains("WASTE") Then
                        ' A wasted row whose time-qualified key survived the first pass already
                        ' has a matching real administration, so no blank is added. Any other case
                        ' in this branch asks for one.
                        If currRec.ReasonMissed.ToUpper.Contains("WASTE") AndAlso
                                wasted_PRNs.Contains(wrkKey & "-" & currRec.Sched_Time.ToString) Then
                            Add_or_Rem.Add(-(indx + 1))
                        Else
                            Add_or_Rem.Add(indx + 1)
                        End If
                    Else
                        ' An administration given at a valid scheduled time does not call for an
                        ' extra blank row.
                        Add_or_Rem.Add(-(indx + 1))
                    End If
                Else
                    ' A later row of a group that was asking for a blank cancels the request if it
                    ' is itself unadministered and not wasted. For example, +5 becomes -5 when a
                    ' row with Admin_Time 0 follows.
                    If Add_or_Rem.Item(indx2) > 0 Then
                        If currRec.Admin_Time < 1 OrElse currRec.Admin_Time > 2400 Then
                            If Not currRec.ReasonMissed.ToUpper.Contains("WASTE") Then
                                Add_or_Rem.Item(indx2) *= -1
                            End If
                        End If
                    End If
                End If
            End If
            currRec = Nothing
        Next indx
        ' indx1 starts at 0, so the loop covers every entry, and indx1 is then reused as the count
        ' of rows added. AddBlankRec appends at the end, so the stored indexes of earlier rows
        ' stay valid while rows are added.
        For indx = indx1 To Add_or_Rem.Count - 1
            If Add_or_Rem.Item(indx) > 0 Then
                'add record to med
                Me.AddBlankRec(Add_or_Rem.Item(indx) - 1, New NA_Users)
                indx1 += 1
            End If
        Next indx
        Return indx1
    End Function 'AddExtraPRNs
    ''' <summary>
    ''' Returns the base list's Count, the same value as the property, so callers calling it as a
    ''' method get the current row count.
    ''' </summary>
    Public Overloads Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' Builds one UNION query. The first half joins medications with their list entry, student,
    ''' dose, optional tracking and teacher. The second half shapes Procedures into the same
    ''' columns, with -1 as Med_Key and constants for the fields procedures lack. LoadData reads the
    ''' columns by position (1 student, 7 time, 8 Med_Key, 9 Med_No, 12 dosage or performer, 13
    ''' frequency, 17 dose or sequence, 19-21 teacher), so column order must stay aligned in both
    ''' halves. The Order By keeps rows of one student/medication/dose adjacent, which LoadData's
    ''' merging depends on.
    ''' </summary>
    Public Shared Function Get_SQL_Statement(dat As Date, schlList As String, SQL_Stmt As String) As String
        Dim tmpStmt As String
        tmpStmt = "Select Distinct std.School_No, std.Student_Key, std.Last_Name, std.First_Name," &
                " std.Middle_Initial, std.Gender, std.Yr_Started_K, mgd.Time_Of_Day as TOD, mg.Med_Key as Med_Key," &
                " mgd.Med_No as Med_No, MLs.Med_Code, mg.Strength, mgd.Dosage, mgd.Frequency," &
                " mg.Instructions, mgt.Start_Level, mgt.Current_Level, mgd.Dose_No, mgt.Seq_No," &
                " tchr.Last_Name as TLast_Name, tchr.First_Name as TFirst_Name, tchr.Middle_Initial as TMiddle_Initial" &
                " From (MedGeneral as mg (Nolock) Inner Join MedsList as MLs (Nolock)" &
                " On mg.Med_Key = MLs.Med_Key)" &
                " Inner Join Students as std (Nolock)" &
                " On mg.Student_Key = std.Student_Key" &
                " Inner Join MedDoses as mgd (Nolock)" &
                " On mg.Student_Key = mgd.Student_Key And mg.Med_Key = mgd.Med_Key And mg.Med_No = mgd.Med_No" &
                " Left Join MedTrack as mgt (Nolock)" &
                " On mg.Student_Key = mgt.Student_Key And mg.Med_Key = mgt.Med_Key And mg.Med_No = mgt.Med_No" &
                " Left Join Teachers as tchr On std.Teacher_Key = tchr.Teacher_Key And std.School_No = tchr.School_No" &
                Get_SQL_WhereClauseM(dat, schlList, SQL_Stmt).Replace("SWT.", "std.") & " Union " &
                "Select Distinct std.School_No, std.Student_Key, std.Last_Name, std.First_Name," &
                " std.Middle_Initial, std.Gender, std.Yr_Started_K, prc.Time_Of_Day as TOD, -1 as Med_Key," &
                " prc.Proc_No as Med_No, prc.TextFld5 as Med_Code, '' as Strength, Primary_Performer as Dosage, prc.Frequency," &
                " prc.Notes as Instructions, 0 as Start_Level, 0 as Current_Level, prc.Seq_No as Dose_No, 0," &
                " tchr.Last_Name as TLast_Name, tchr.First_Name as TFirst_Name, tchr.Middle_Initial as TMiddle_Initial" &
                " From Procedures as prc (Nolock) Inner Join Students as std (Nolock)" &
                " On prc.Student_Key = std.Student_Key" &
                " Left Join Teachers as tchr On std.Teacher_Key = tchr.Teacher_Key And std.School_No = tchr.School_No" &
                Get_SQL_WhereClauseP(dat, schlList, SQL_Stmt).Replace("SWT.", "std.") &
                " Order By std.Student_Key, Med_Key, Med_No, TOD, Dose_No desc"
        Return tmpStmt
    End Function
    ''' <summary>
    ''' Builds the Where clause for the medication half. SQL_Stmt is a caller filter that may be
    ''' empty, may start with "Where", or may be a bare condition. Fixed conditions are appended for
    ''' time of day or PRN, prescription type, tracking and expiry dates, the dose date range,
    ''' non-empty dosage, and the school list.
    ''' </summary>
    Public Shared Function Get_SQL_WhereClauseM(dat As Date,
            schlList As String, SQL_Stmt As String) As String
        Dim whereClause As String, wrd As String
        Dim where4TblNames As List(Of String)
        ' The aliases found in the caller's filter are checked. Any alias outside mg, std, mls,
        ' mgd and mgt makes the method return a fixed Where clause on std.School_No instead of the
        ' caller's filter and the fixed conditions.
        where4TblNames = parseWhereClause4TblAbbrs(SQL_Stmt)
        For jh = 0 To where4TblNames.Count - 1
            wrd = where4TblNames(jh).ToUpper
            If wrd <> "MG" AndAlso wrd <> "STD" AndAlso wrd <> "MLS" AndAlso wrd <> "MGD" AndAlso wrd <> "MGT" Then
                whereClause = " Where std.School_No = 1234"
                Return whereClause
            End If
        Next jh
        ' Examples: an empty filter gives " Where ". "where std.Grade = 3" is kept trimmed,
        ' followed by " And ". "std.Student_Key = 12" becomes " Where std.Student_Key = 12 And ".
        ' Each form ends ready for the next condition.
        If SQL_Stmt.Length = 0 Then
            whereClause = " Where "
        Else
            If SQL_Stmt.Trim.StartsWith("Where",
                    StringComparison.InvariantCultureIgnoreCase) Then
                whereClause = " " & SQL_Stmt.Trim & " And "
            Else
                whereClause = " Where " & SQL_Stmt & " And "
            End If
        End If

        ' Admits doses with a time of day from 1 to 2400, or any dose whose frequency contains
        ' PRN. The "%" wildcards make the Like match PRN anywhere in the text.
        whereClause &= "(mgd.Time_of_Day Between 1 And 2400"
        wrd = "%"
        whereClause &= " Or mgd.Frequency Like '" & wrd & "PRN" & wrd & "')"
        whereClause &= " And MLs.Prescription <> 2"
        ' MedTrack is left-joined, so its columns are null for medications without tracking; each
        ' tracking test therefore also accepts Is Null.
        whereClause &= " And (mgt.Brought_Date <= " &
                                    Prep_Fld(dat) & " OR mgt.Brought_Date Is Null)"
        ' Expiry passes if it is on or after dat, is null, or is earlier than the fixed early date
        ' literal. It also passes if Start_Level is negative and the expiry is on or after both
        ' the dose start date and Get_RecentStartDate.
        whereClause &= " And (mgt.Expiration_Date >= " &
                                    Prep_Fld(dat)
        whereClause &= " OR mgt.Expiration_Date Is Null OR mgt.Expiration_Date < " &
                    Prep_Fld(#1/3/1900#)
        whereClause &= " OR (mgt.Start_Level < 0 And (mgt.Expiration_Date >= mgd.StartDate) And (mgt.Expiration_Date >= " &
                                    Prep_Fld(Get_RecentStartDate) & ")))"
        ' The dose must have started by dat and must not have ended before it. An EndDate earlier
        ' than the fixed early date literal also passes.
        whereClause &= " And mgd.StartDate <= " & Prep_Fld(dat)
        whereClause &= " And (mgd.EndDate >= " & Prep_Fld(dat)
        whereClause &= " OR mgd.EndDate < " & Prep_Fld(#1/3/1900#) & ")"
        ' Drops dosages that begin with "0 " and dosages that are exactly one space.
        whereClause &= " And (Left(mgd.Dosage, 2) <> '0 ' And mgd.Dosage <> ' ')"
        '02/07/2021
        If schlList.Length > 0 Then
            ' schlList forms: text containing "school_no" is appended after "std." as a complete
            ' condition (e.g. "School_No > 5"); a comma list becomes an IN list; any other
            ' non-empty value becomes an equality test. An empty string adds nothing.
            If schlList.ToLower.Contains("school_no") Then
                whereClause &= " And std." & schlList
            ElseIf schlList.Contains(",") Then
                whereClause &= " And std.School_No IN(" & schlList & ")"
            Else
                whereClause &= " And std.School_No = " & schlList
            End If
        End If
        Return whereClause
    End Function
    ''' <summary>
    ''' Builds the Where clause for the procedure half in the same shape as Get_SQL_WhereClauseM.
    ''' Only the prc and std aliases are allowed, and the fixed conditions cover only time or PRN,
    ''' the FromDate/ToDate range and the school list.
    ''' </summary>
    Public Shared Function Get_SQL_WhereClauseP(dat As Date,
            schlList As String, SQL_Stmt As String) As String
        Dim whereClause As String, wrd As String
        Dim where4TblNames As List(Of String)
        where4TblNames = parseWhereClause4TblAbbrs(SQL_Stmt)
        For jh = 0 To where4TblNames.Count - 1
            wrd = where4TblNames(jh).ToUpper
            ' Any alias other than prc or std in the caller's filter replaces everything with the
            ' same fixed School_No clause.
            If wrd <> "PRC" AndAlso wrd <> "STD" Then
                whereClause = " Where std.School_No = 1234"
                Return whereClause
            End If
        Next jh
        If SQL_Stmt.Length = 0 Then
            whereClause = " Where "
        Else
            If SQL_Stmt.Trim.StartsWith("Where",
                    StringComparison.InvariantCultureIgnoreCase) Then
                whereClause = " " & SQL_Stmt.Trim & " And "
            Else
                whereClause = " Where " & SQL_Stmt & " And "
            End If
        End If
        whereClause &= "(prc.Time_of_Day Between 1 And 2400"
        wrd = "%"
        whereClause &= " Or prc.Frequency Like '" & wrd & "PRN" & wrd & "')"
        whereClause &= " And prc.FromDate <= " & Prep_Fld(dat)
        whereClause &= " And (prc.ToDate >= " & Prep_Fld(dat)
        ' A ToDate earlier than the fixed early date literal passes, like EndDate in the
        ' medication clause.
        whereClause &= " OR prc.ToDate < " & Prep_Fld(#1/3/1900#) & ")"
        '02/07/2021
        If schlList.Length > 0 Then
            If schlList.ToLower.Contains("school_no") Then
                whereClause &= " And std." & schlList
            ElseIf schlList.Contains(",") Then
                whereClause &= " And std.School_No IN(" & schlList & ")"
            Else
                whereClause &= " And std.School_No = " & schlList
            End If
        End If
        Return whereClause
    End Function

    ''' <summary>
    ''' Scans the rows for this student and medication and returns the largest Med_No_SeqNo found. A
    ''' negative strng matches every Med_No_Strength; otherwise only rows with that exact strength
    ''' count. The result is 0 when nothing matches or no sequence is above 0.
    ''' </summary>
    Public Function GetCurrentSeq_No(StudKy As Integer, medKy As Short, strng As Integer) As Integer
        Dim highestSeqNo As Integer = 0, currSeqNo As Integer, indx As Integer,
        wholeStrng As Boolean = strng < 0
        With Me
            For indx = 0 To .Count - 1
                With .Item(indx)
                    If .Student_Key = StudKy AndAlso .Med_Key = medKy Then
                        If wholeStrng OrElse .Med_No_Strength = strng Then
                            currSeqNo = .Med_No_SeqNo
                            If currSeqNo > highestSeqNo Then
                                highestSeqNo = currSeqNo
                            End If
                        End If
                    End If
                End With
            Next indx
        End With
        Return highestSeqNo
    End Function 'GetCurrentSeq_No

    ''' <summary>
    ''' Returns the largest ReferenceNo in the list, or -1 when the list is empty, so "highest + 1"
    ''' gives 0 for the first row. Callers call it once per added row, so building a list costs a
    ''' scan per row.
    ''' </summary>
    Public Function GetHighestRefNo() As Integer
        Dim referNo As Integer, higherRefNo As Integer = -1, indx As Integer
        With Me
            For indx = 0 To .Count - 1
                referNo = .Item(indx).ReferenceNo
                If higherRefNo < referNo Then
                    higherRefNo = referNo
                End If
            Next indx
        End With
        Return higherRefNo
    End Function 'GetHighestRefNo
    ''' <summary>
    ''' Checks only the first word of a frequency against the day of week dow, numbered as DayOfWeek
    ''' with Sunday = 0. It returns False only when that word is a recognised day code for a
    ''' different day; every other word, including an empty one, returns True.
    ''' </summary>
    Private Function IsDowOK(freq As String, dow As Integer) As Boolean
        Dim chrsToTest As Integer
        IsDowOK = True
        ' The trailing space guarantees IndexOf finds a space, so Substring cuts out the first
        ' word even when the frequency is a single word.
        freq = freq.Trim.ToUpper & " "
        freq = freq.Substring(0, freq.IndexOf(" "c))
        ' Only words starting with M, T, W, F or S are examined. For example, "PRN" or "DAILY"
        ' returns True at once.
        If freq.Length > 0 AndAlso "MTWFS".Contains(freq.Substring(0, 1)) Then
            chrsToTest = freq.Length
            Select Case chrsToTest
                ' Single letters: T means Tuesday and S means Saturday. Thursday and Sunday need
                ' the two-letter forms.
                Case 1
                    If freq = "M" Then
                        IsDowOK = (dow = DayOfWeek.Monday)
                    ElseIf freq = "T" Then
                        IsDowOK = (dow = DayOfWeek.Tuesday)
                    ElseIf freq = "W" Then
                        IsDowOK = (dow = DayOfWeek.Wednesday)
                    ElseIf freq = "F" Then
                        IsDowOK = (dow = DayOfWeek.Friday)
                    ElseIf freq = "S" Then
                        IsDowOK = (dow = DayOfWeek.Saturday)
                    Else
                        Return IsDowOK
                    End If
                ' Any other two-letter word returns True unchanged.
                Case 2
                    If freq = "TU" Then
                        IsDowOK = (dow = DayOfWeek.Tuesday)
                    ElseIf freq = "TH" Then
                        IsDowOK = (dow = DayOfWeek.Thursday)
                    ElseIf freq = "SA" Then
                        IsDowOK = (dow = DayOfWeek.Saturday)
                    ElseIf freq = "SU" Then
                        IsDowOK = (dow = DayOfWeek.Sunday)
                    Else
                        Return IsDowOK
                    End If
                ' Longer words are tested only when hyphenated; "MONDAY" returns True. "M-W-F"
                ' becomes "-M-W-F-", so a Wednesday finds "-W-" (True) and a Tuesday finds neither
                ' "-T-" nor "-TU-" (False).
                Case Else
                    If Not freq.Contains("-") Then Return IsDowOK
                    freq = "-" & freq & "-"
                    Select Case dow
                        Case 0  'DayOfWeek.Sunday
                            IsDowOK = freq.Contains("-SU-")
                        Case 1  'DayOfWeek.Monday
                            IsDowOK = freq.Contains("-M-")
                        Case 2  'DayOfWeek.Tuesday
                            IsDowOK = freq.Contains("-T-") OrElse freq.Contains("-TU-")
                        Case 3  'DayOfWeek.Wednesday
                            IsDowOK = freq.Contains("-W-")
                        Case 4  'DayOfWeek.Thursday
                            IsDowOK = freq.Contains("-TH-")
                        Case 5  'DayOfWeek.Friday
                            IsDowOK = freq.Contains("-F-")
                        Case 6  'DayOfWeek.Saturday
                            IsDowOK = freq.Contains("-S-") OrElse freq.Contains("-SA-")
                    End Select
            End Select
        End If
    End Function 'IsDowOK
    ''' <summary>
    ''' Loads the day's rows in three stages: reads and filters the query rows, merging duplicate
    ''' medication rows; attaches visit-log administrations, by a today-only path or a path for
    ''' other dates; then adds extra as-needed blanks and recalculates remaining amounts. The return
    ''' value starts at 0, rises for each unadministered PRN row kept, each administration copy
    ''' inserted and each blank from AddExtraPRNs, and falls for PRN rows removed. It is -1 when an
    ''' error is handled without rethrowing.
    ''' </summary>
    Public Function LoadData(dat As Date, allRecs As Boolean,
                    schlList As String, SQL_Stmt As String, ByRef UserLst As NA_Users) As Integer
        Dim dow As Integer
        Dim RS As SqlClient.SqlDataReader = Nothing, sql As String
        Dim studName As String, lookForKey As String, prevName1 As String,
            currKey As String,
            schdMed As clsSchedMed, wrkgSchd2Med As clsSchedMed,
            lnkdLst_Meds As Visit_Logs, grd As Integer,
            prevKey As Integer,
            prcsFnd As Boolean,
            prevStudKy As Integer, prevMedKy As Short, prevMedNo As Integer,
            currAdmnVisLog As Visit_Log, currAdmnVisLogs As Visit_Log,
            prevMedNo2 As Integer,
            prevSeqNo As Integer,
            currSeqNo As Integer, slidingDose As Boolean
        Dim currVisMeds As Visit_Meds, wrkgMed As Visit_Meds,
        prevMedKy3 As Short,
        prevSeqNo3 As Integer, prevMedNo3 As Integer
        Dim allNeg1 As String, readOnlyAllRecs As Boolean
        LoadData = 0
        Try
            ' dat's weekday as an integer, in the numbering IsDowOK expects.
            dow = dat.DayOfWeek
            sql = Get_SQL_Statement(dat, schlList, SQL_Stmt)
            RS = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, sql)
            ' With no rows, the visit and blank stages are skipped; only reCalcMedsRemaining runs,
            ' and the result stays 0.
            If RS.HasRows Then
                ' lookForKey holds the key of the last appended row. "XXX" can never equal a
                ' zero-padded numeric key, so the first row is always appended.
                lookForKey = "XXX"
                While RS.Read
                    ' Column 0 is School_No, and rows with School_No 999 are skipped before any
                    ' field is read.
                    If CatchNullS(RS, 0) = 999 Then Continue While
                    schdMed = New clsSchedMed(UserLst)
                    With schdMed
                        '12.03.26
                        .Frequency = CatchNullC(RS, 13).Trim
                        If Not IsDowOK(.Frequency, dow) Then
                            Continue While
                        End If
                        ' Odd/even is judged by the day of the month. On the 14th, an "ODD DAYS"
                        ' row is skipped; on the 15th, an "EVEN DAYS" row is skipped.
                        If .Frequency.ToUpper.Contains("ODD DAYS") Then
                            If dat.Day Mod 2 = 0 Then
                                Continue While
                            End If
                        End If
                        If .Frequency.ToUpper.Contains("EVEN DAYS") Then
                            If dat.Day Mod 2 = 1 Then
                                Continue While
                            End If
                        End If
                        .Student_Key = CatchNullI(RS, 1)
                        .Med_Key = CatchNullI(RS, 8)
                        ' Procedure rows take Med_No from column 9 (the procedure number) and
                        ' Seq_No from column 17. Medication rows take Med_No from column 17 (the
                        ' dose number) and set Seq_No to -1.
                        If .Med_Key = -1 Then
                            .Med_No = CatchNullI(RS, 9, -1)
                            .Seq_No = CatchNullI(RS, 17)
                            .Start_Level = 0
                            .Current_Level = 0
                        Else
                            .Med_No = CatchNullI(RS, 17, -1)
                            .Seq_No = -1
                            ' Start_Level is set only when positive. Current_Level is set only
                            ' when it is on the same side of zero as Start_Level. For example, SL
                            ' 10 with CL 5 sets 5, SL 10 with CL -2 leaves the default, and SL 0
                            ' with CL 0 sets 0.
                            Dim SL As Decimal = CatchNullF(RS, 15)
                            If SL > 0 Then
                                .Start_Level = SL
                            End If
                            Dim CL As Decimal = CatchNullF(RS, 16)
                            If (SL > 0) = (CL > 0) Then
                                .Current_Level = CL
                            End If
                        End If
                        .Sched_Time = CatchNullS(RS, 7)
                        ' Procedure keys include the time: student 1042, procedure 16, time 800
                        ' gives "00001042" & "016" & "0800". Medication keys use Med_Key and
                        ' Med_No without time, so adjacent query rows for the same dose share one
                        ' key. PadLeft never shortens a longer value.
                        If .Med_Key = -1 Then
                            currKey = .Student_Key.ToString.PadLeft(8, "0"c) &
                                .Med_No.ToString.PadLeft(3, "0"c) &
                                .Sched_Time.ToString.PadLeft(4, "0"c)
                        Else
                            currKey = .Student_Key.ToString.PadLeft(8, "0"c) &
                                .Med_Key.ToString.PadLeft(4, "0"c) &
                                .Med_No.ToString.PadLeft(6, "0"c)
                        End If
                        ' A procedure row whose key equals the previous row's key is dropped
                        ' entirely. A medication row with the same key is merged rather than
                        ' added.
                        If .Med_Key <> -1 OrElse lookForKey <> currKey Then
                            If .Med_Key <> -1 AndAlso lookForKey = currKey Then
                                ' Merging targets the last row in the list, which is the row that
                                ' set lookForKey. Current levels are summed. A non-negative
                                ' Start_Level is summed when either side is 0 and averaged
                                ' otherwise; for example, 10 and 20 give 15, and 0 and 20 give 20.
                                With Me.Item(Me.Count - 1)
                                    .Current_Level += schdMed.Current_Level
                                    If .Start_Level >= 0 Then
                                        If .Start_Level = 0 OrElse schdMed.Start_Level = 0 Then
                                            .Start_Level += schdMed.Start_Level
                                        Else
                                            .Start_Level = (.Start_Level + schdMed.Start_Level) / 2
                                        End If
                                    End If
                                End With
                            Else
                                lookForKey = currKey
                                studName = CatchNullC(RS, 2).Trim
                                prevName1 = CatchNullC(RS, 3).Trim
                                ' Bld_Name receives last, first and middle name from columns 2-4
                                ' for the student, and from columns 19-21 for the teacher.
                                studName = Bld_Name(studName, prevName1, CatchNullC(RS, 4).Trim)
                                .FullName = studName
                                studName = CatchNullC(RS, 19).Trim
                                prevName1 = CatchNullC(RS, 20).Trim
                                studName = Bld_Name(studName, prevName1, CatchNullC(RS, 21).Trim)
                                .TeacherName = studName

                                ' PadRight guarantees at least one character, so an empty gender
                                ' becomes a single space instead of failing in Substring.
                                .Gender = CatchNullC(RS, 5).Trim.PadRight(1, " "c).Substring(0, 1).ToUpper
                                grd = CatchNullS(RS, 6)
                                ' A zero in column 6 gives grade -9; any other value goes through
                                ' Calc_Grade.
                                If grd = 0 Then
                                    grd = -9
                                Else
                                    grd = Calc_Grade(grd)
                                End If
                                .Grade = grd
                                ' A missing time becomes 2401, outside the 1..2400 window that
                                ' later checks treat as scheduled; SortMe also places such times
                                ' after valid ones.
                                If .Sched_Time < 1 Then .Sched_Time = 2401
                                .Admitted_By = ""
                                .Med_Name = CatchNullC(RS, 10).Trim

                                ' For procedures, the display name is the text from ProcsLst_All,
                                ' followed by the bracketed Med_Code only for procedure numbers 16
                                ' and 17. Without a list match, the name becomes "Procedure not
                                ' found". Column 12 holds the performer for procedures and the
                                ' dosage for medications.
                                If .Med_Key = -1 Then
                                    If .Med_No = 16 OrElse .Med_No = 17 Then
                                        If .Med_Name.Trim.Length > 0 Then
                                            .Med_Name = " [" & .Med_Name & "]"
                                        End If
                                    Else
                                        .Med_Name = ""
                                    End If
                                    prcsFnd = False
                                    For jh As Integer = 0 To ProcsLst_All.Count - 1
                                        If .Med_No = ProcsLst_All(jh).Number Then
                                            .Med_Name = ProcsLst_All(jh).Text & .Med_Name
                                            prcsFnd = True
                                            Exit For
                                        End If
                                    Next jh
                                    If Not prcsFnd Then
                                        .Med_Name = "Procedure not found"
                                    End If
                                    .ProcPerformer = CatchNullC(RS, 12).Trim
                                Else
                                    .Dosage = CatchNullC(RS, 12).Trim
                                End If
                                .Strength = CatchNullC(RS, 11).Trim
                                .Med_Note = CatchNullC(RS, 14).Trim
                                ' The note is cut at the first "*****" and trimmed.
                                grd = .Med_Note.IndexOf("*****")
                                If grd > -1 Then
                                    .Med_Note = .Med_Note.Substring(0, grd).Trim
                                End If
                                .ReasonMissed = ""  'pseudo-tag until current record 
                                ' can be found added to allow for additional
                                'administering of this med
                                If .Frequency.ToUpper.Contains("PRN") Then
                                    ' Each PRN row whose Admin_Time is outside 1..2400 at this
                                    ' point adds 1 to the result; removals later subtract it
                                    ' again.
                                    If .Admin_Time < 1 OrElse .Admin_Time > 2400 Then
                                        LoadData += 1
                                    End If
                                End If
                                .ReferenceNo = Me.GetHighestRefNo + 1

                                Me.Add(schdMed)
                            End If
                        End If
                    End With ' schdMed
                    schdMed = Nothing

                End While 'RS.Read
                ' The reader is closed before the visit lookups below, and the Finally block
                ' closes it again.
                StartDB.DB_Access.CloseDataReader(RS)
                lnkdLst_Meds = New Visit_Logs
                prevKey = -99 : prevMedKy = -99 : prevMedNo2 = -99 : prevMedNo = -99 : currSeqNo = -99
                ' DateTime.Compare returns 0 only when dat equals Date.Today including its time
                ' part. Any other value, including today with a time component, takes the Else
                ' path.
                If DateTime.Compare(dat, Date.Today) = 0 Then
                    With Me
                        ' The loop runs backwards so that RemoveAt and Insert at indxMeds only
                        ' shift rows that have already been handled. Copies inserted at indxMeds
                        ' push the current row up and are never revisited.
                        For indxMeds = Me.Count - 1 To 0 Step -1
                            With Me.Item(indxMeds)
                                If .Med_Key > -1 Then
                                    If prevKey <> .Student_Key OrElse
                                            prevMedKy <> .Med_Key OrElse
                                            prevMedNo <> .Med_No Then
                                        currSeqNo = Me.GetCurrentSeq_No(.Student_Key, .Med_Key, .Med_No_Strength)
                                    End If
                                    prevMedNo = .Med_No : prevKey = .Student_Key
                                    ' One fetched list of visit logs is shared across consecutive
                                    ' rows of the same student and dose. Each row takes the last
                                    ' log, and the log is popped afterwards, so later rows of the
                                    ' same dose receive earlier entries.
                                    If lnkdLst_Meds.Count > 0 Then
                                        If lnkdLst_Meds.Item(0).Student_Key <> .Student_Key OrElse
                                           prevMedKy <> .Med_Key OrElse
                                           prevMedNo2 <> .Med_No Then
                                            lnkdLst_Meds = Get_Visit_Info(.Student_Key, .Med_Key, .Med_No, dat)
                                        End If
                                    Else
                                        lnkdLst_Meds = Get_Visit_Info(.Student_Key, .Med_Key, .Med_No, dat)
                                    End If
                                    prevMedKy = .Med_Key : prevMedNo2 = .Med_No
                                    If lnkdLst_Meds.Count = 0 Then
                                        ' A new blank Visit_Log stands in when there is no
                                        ' administration, so the code below can read its fields
                                        ' either way.
                                        currAdmnVisLog = New Visit_Log
                                    Else
                                        currAdmnVisLog = lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1)
                                    End If
                                    slidingDose = False
                                    ' The row is kept if allRecs is set, if it has a scheduled
                                    ' time from 1 to 2399, or if its log has a Time_In in that
                                    ' range. Otherwise it is removed, and a PRN row gives back the
                                    ' 1 it added earlier.
                                    If allRecs OrElse (.Sched_Time > 0 AndAlso .Sched_Time < 2400) OrElse
                                            (currAdmnVisLog.Time_In > 0 AndAlso currAdmnVisLog.Time_In < 2400) Then
                                        .Visit_No = currAdmnVisLog.Visit_No
                                        .Admin_Time = currAdmnVisLog.Time_In
                                        .ReasonMissed = ParseReasonMissed(currAdmnVisLog.Student_Explanation)
                                        .Admitted_By = currAdmnVisLog.Admitted_By
                                        ' For a "Sliding" dosage, the dosage actually given is
                                        ' taken from the visit's medication record with the
                                        ' highest Revision_No, which is the first row of the
                                        ' descending order.
                                        If String.Compare(.Dosage, "Sliding",
                                                StringComparison.InvariantCultureIgnoreCase) = 0 Then
                                            slidingDose = True
                                            currVisMeds = New Visit_Meds
                                            sql = "Student_Key = " & .Student_Key.ToString &
                                                " And Visit_No = " & .Visit_No.ToString &
                                                " And Med_Key = " & .Med_Key.ToString &
                                                " And Med_No = " & .Med_No.ToString & " Order By Revision_No desc"
                                            If currVisMeds.Load_col(sql) > 0 Then
                                                .Dosage = currVisMeds.Item(0).Dosage
                                            End If
                                        End If
                                        ' A row can be changed when it has no visit yet, or when
                                        ' the visit is at revision 0 and was last changed today.
                                        .CanChange = (.Visit_No = 0 OrElse
                                                      (currAdmnVisLog.Revision_No = 0 AndAlso
                                                      currAdmnVisLog.Last_Changed.ToString("yyyy/MM/dd") =
                                                      Date.Today))
                                    Else
                                        If .Frequency.ToUpper.Contains("PRN") Then
                                            LoadData -= 1
                                        End If
                                        Me.RemoveAt(indxMeds)
                                    End If
                                    ' After the current log is popped, extra logs become extra
                                    ' rows only when the row is an unscheduled PRN, is wasted, or
                                    ' the next log is wasted. Otherwise control jumps to
                                    ' NextTodayMed and the remaining logs are left for the next
                                    ' lower row of the same dose.
                                    If lnkdLst_Meds.Count > 0 Then
                                        lnkdLst_Meds.RemoveAt(lnkdLst_Meds.Count - 1)
                                        If lnkdLst_Meds.Count > 0 Then
                                            If .Frequency.ToUpper.Contains("PRN") AndAlso
                                                    (.Sched_Time < 1 OrElse .Sched_Time >= 2400) Then
                                                'Do Nothing
                                            ElseIf .ReasonMissed.ToUpper.Contains("WASTE") Then
                                                'Do Nothing
                                            ElseIf lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1).
                                                Student_Explanation.ToUpper.Contains("WASTE") Then
                                                'Do Nothing
                                            Else
                                                GoTo NextTodayMed
                                            End If
                                            ' Each remaining log becomes a copy of the current
                                            ' row, inserted at indxMeds. The loop empties the
                                            ' shared list, so the next row fetches its logs again.
                                            Do While lnkdLst_Meds.Count > 0
                                                wrkgSchd2Med = Me.Item(indxMeds).Copy(UserLst)

                                                currAdmnVisLogs = lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1)
                                                wrkgSchd2Med.Visit_No = currAdmnVisLogs.Visit_No
                                                wrkgSchd2Med.Admin_Time = currAdmnVisLogs.Time_In
                                                wrkgSchd2Med.ReasonMissed = ParseReasonMissed(currAdmnVisLogs.Student_Explanation)
                                                wrkgSchd2Med.Admitted_By = currAdmnVisLogs.Admitted_By
                                                wrkgSchd2Med.CanChange = (currAdmnVisLogs.Visit_No = 0 OrElse
                                                    (currAdmnVisLogs.Revision_No = 0 AndAlso
                                                        currAdmnVisLogs.Last_Changed.ToString("yyyy/MM/dd") =
                                                        Date.Today))

                                                ' slidingDose was set while handling the current
                                                ' row, so copies look up their dose by their own
                                                ' visit number, with the same highest-revision rule.
                                                If slidingDose Then
                                                    wrkgMed = New Visit_Meds
                                                    sql = "Student_Key = " & currAdmnVisLogs.Student_Key.ToString &
                                                        " And Visit_No = " & currAdmnVisLogs.Visit_No.ToString &
                                                        " And Med_Key = " & Me.Item(indxMeds).Med_Key.ToString &
                                                        " And Med_No = " & Me.Item(indxMeds).Med_No.ToString & " Order By Revision_No desc"
                                                    If wrkgMed.Load_col(sql) > 0 Then
                                                        wrkgSchd2Med.Dosage = wrkgMed.Item(0).Dosage
                                                    End If
                                                End If
                                                currAdmnVisLogs = Nothing

                                                wrkgSchd2Med.ReferenceNo = Me.GetHighestRefNo + 1
                                                Me.Insert(indxMeds, wrkgSchd2Med)
                                                LoadData += 1
                                                lnkdLst_Meds.RemoveAt(lnkdLst_Meds.Count - 1)
                                            Loop
                                        End If
                                    End If
                                Else
                                    ' Procedure rows track the procedure number in prevMedKy and
                                    ' use Seq_No in place of the medication sequence.
                                    If prevKey <> .Student_Key OrElse
                                            prevMedKy <> .Med_No OrElse
                                            currSeqNo <> .Seq_No Then
                                        currSeqNo = .Seq_No
                                    End If
                                    prevKey = .Student_Key
                                    If .Seq_No = currSeqNo Then
                                        If lnkdLst_Meds.Count > 0 Then
                                            If lnkdLst_Meds.Item(0).Student_Key <> .Student_Key OrElse
                                                    prevMedKy <> .Med_No OrElse
                                                currSeqNo <> .Seq_No Then
                                                ' Procedures fetch logs with the extra Seq_No
                                                ' argument, so each sequence has its own
                                                ' administrations.
                                                lnkdLst_Meds = Get_Visit_Info(.Student_Key, .Med_Key, .Med_No, dat, .Seq_No)
                                            End If
                                        Else
                                            lnkdLst_Meds = Get_Visit_Info(.Student_Key, .Med_Key, .Med_No, dat, .Seq_No)
                                        End If
                                        prevMedKy = .Med_No
                                        If lnkdLst_Meds.Count = 0 Then
                                            currAdmnVisLog = New Visit_Log
                                        Else
                                            currAdmnVisLog = lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1)
                                        End If
                                        If allRecs OrElse (.Sched_Time > 0 AndAlso .Sched_Time < 2400) OrElse
                                                (currAdmnVisLog.Time_In > 0 AndAlso currAdmnVisLog.Time_In < 2400) Then
                                            .Visit_No = currAdmnVisLog.Visit_No
                                            .Admin_Time = currAdmnVisLog.Time_In
                                            .ReasonMissed = ParseReasonMissed(currAdmnVisLog.Student_Explanation)
                                            .Admitted_By = currAdmnVisLog.Admitted_By
                                            .CanChange = (.Visit_No = 0 OrElse
                                                          (currAdmnVisLog.Revision_No = 0 AndAlso
                                                          currAdmnVisLog.Last_Changed.ToString("yyyy/MM/dd") =
                                                          Date.Today))
                                        Else
                                            If .Frequency.ToUpper.Contains("PRN") Then
                                                LoadData -= 1
                                            End If
                                            Me.RemoveAt(indxMeds)
                                        End If
                                    Else
                                        If .Frequency.ToUpper.Contains("PRN") Then
                                            LoadData -= 1
                                        End If
                                        Me.RemoveAt(indxMeds)
                                    End If
                                    ' For procedures, extra logs become extra rows only for PRN
                                    ' rows without a scheduled time from 1 to 2399; any other case
                                    ' jumps to NextTodayMed.
                                    If lnkdLst_Meds.Count > 0 Then
                                        lnkdLst_Meds.RemoveAt(lnkdLst_Meds.Count - 1)
                                        '12/11/2024  added last clause
                                        If lnkdLst_Meds.Count > 0 AndAlso
                                                        .Frequency.ToUpper.Contains("PRN") Then
                                            If .Sched_Time < 1 Then
                                                'do nothing
                                            ElseIf .Sched_Time >= 2400 Then
                                                'do nothing
                                            Else
                                                GoTo NextTodayMed
                                            End If
                                            'browse through all remaining records in lnkdLst_Meds collection,
                                            'adding each as a seperate PRN admin record
                                            Do While lnkdLst_Meds.Count > 0
                                                wrkgSchd2Med = Me.Item(indxMeds).Copy(UserLst)
                                                currAdmnVisLogs = lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1)
                                                wrkgSchd2Med.Visit_No = currAdmnVisLogs.Visit_No
                                                wrkgSchd2Med.Admin_Time = currAdmnVisLogs.Time_In
                                                wrkgSchd2Med.ReasonMissed = ParseReasonMissed(currAdmnVisLogs.Student_Explanation)
                                                wrkgSchd2Med.Admitted_By = currAdmnVisLogs.Admitted_By
                                                wrkgSchd2Med.CanChange = (currAdmnVisLogs.Visit_No = 0 OrElse
                                                    (currAdmnVisLogs.Revision_No = 0 AndAlso
                                                        currAdmnVisLogs.Last_Changed.ToString("yyyy/MM/dd") =
                                                        Date.Today))
                                                currAdmnVisLogs = Nothing

                                                wrkgSchd2Med.ReferenceNo = Me.GetHighestRefNo + 1
                                                Me.Insert(indxMeds, wrkgSchd2Med)
                                                LoadData += 1
                                                lnkdLst_Meds.RemoveAt(lnkdLst_Meds.Count - 1)
                                            Loop
                                        End If
                                    End If
                                End If
NextTodayMed:
                            End With
                        Next indxMeds
                    End With
                Else
                    ' allNeg1 holds one character per row. A "*" marks a row for deletion after
                    ' the forward scan, so indexes stay stable while the scan runs.
                    allNeg1 = New String(" "c, Me.Count)
                    prevStudKy = -1 : prevMedKy3 = 0 : prevMedNo3 = -1 : prevSeqNo = -1 : prevSeqNo3 = -1
                    ' For a future date, logs are not fetched while the shared list is empty, and
                    ' a blank Visit_Log is always used, so no administrations are attached.
                    readOnlyAllRecs = DateTime.Compare(dat, Date.Today) > 0
                    ' A For loop's upper bound is evaluated once, so rows appended during the loop
                    ' are not visited.
                    For indxMeds = 0 To Me.Count - 1
                        With Me.Item(indxMeds)
                            If .Med_Key > -1 Then
                                If lnkdLst_Meds.Count > 0 Then
                                    If lnkdLst_Meds.Item(0).Student_Key <> .Student_Key OrElse
                                           prevMedKy <> .Med_Key OrElse
                                           prevMedNo2 <> .Med_No Then
                                        lnkdLst_Meds = Get_Visit_Info(.Student_Key, .Med_Key, .Med_No, dat)
                                    End If
                                Else
                                    If Not readOnlyAllRecs Then
                                        lnkdLst_Meds = Get_Visit_Info(.Student_Key, .Med_Key, .Med_No, dat)
                                    End If
                                End If
                                prevMedKy = .Med_Key : prevMedNo2 = .Med_No
                                If lnkdLst_Meds.Count = 0 OrElse
                                        readOnlyAllRecs Then
                                    currAdmnVisLog = New Visit_Log
                                Else
                                    currAdmnVisLog = lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1)
                                End If
                                slidingDose = False
                                ' Without allRecs, a row with neither a scheduled time nor an
                                ' administration time in 1..2400 is marked. For example, index 2
                                ' of five rows turns "     " into "  *  ".
                                If Not allRecs Then
                                    If .Sched_Time < 1 OrElse .Sched_Time > 2400 Then
                                        If currAdmnVisLog.Time_In < 1 OrElse currAdmnVisLog.Time_In > 2400 Then
                                            ' The last index has nothing after it, so only the
                                            ' prefix is kept before the "*".
                                            If indxMeds = Me.Count - 1 Then
                                                allNeg1 = allNeg1.Substring(0, indxMeds) & "*"
                                            Else
                                                allNeg1 = allNeg1.Substring(0, indxMeds) & "*" &
                                                    allNeg1.Substring(indxMeds + 1)
                                            End If
                                            GoTo MedMarked
                                        End If
                                    End If
                                End If

                                ' Only a real visit (Visit_No of 1 or more) overwrites the row's
                                ' administration fields.
                                If currAdmnVisLog.Visit_No >= 1 Then
                                    .Visit_No = currAdmnVisLog.Visit_No
                                    .Admin_Time = currAdmnVisLog.Time_In
                                    .ReasonMissed = ParseReasonMissed(currAdmnVisLog.Student_Explanation)
                                    .Admitted_By = currAdmnVisLog.Admitted_By
                                    If String.Compare(.Dosage, "Sliding",
                                            StringComparison.InvariantCultureIgnoreCase) = 0 Then
                                        slidingDose = True
                                        currVisMeds = New Visit_Meds
                                        sql = "Student_Key = " & .Student_Key.ToString &
                                        " And Visit_No = " & .Visit_No.ToString &
                                        " And Med_Key = " & .Med_Key.ToString &
                                        " And Med_No = " & .Med_No.ToString & " Order By Revision_No desc"
                                        If currVisMeds.Load_col(sql) > 0 Then
                                            .Dosage = currVisMeds.Item(0).Dosage
                                        End If
                                    End If
                                    .CanChange = (currAdmnVisLog.Revision_No = 0 AndAlso
                                                              currAdmnVisLog.Last_Changed.ToString("yyyy/MM/dd") =
                                                              Date.Today)
                                    ' If the previous row is the same student, medication and
                                    ' Med_No \ 10000 group, has a different Med_No_SeqNo and was
                                    ' administered, that previous row is marked. Its position is
                                    ' indxMeds - 1 in allNeg1.
                                    If prevStudKy = .Student_Key AndAlso
                                            prevMedKy3 = .Med_Key AndAlso
                                            prevMedNo3 = .Med_No \ 10000 AndAlso
                                            prevSeqNo <> .Med_No_SeqNo AndAlso
                                            Me.Item(indxMeds - 1).Admin_Time > 0 Then
                                        allNeg1 = allNeg1.Substring(0, indxMeds - 1) & "*" & allNeg1.Substring(indxMeds)
                                    End If
                                    ' The Med_Key is stored negated to record that the previous
                                    ' row of this medication was administered. For example,
                                    ' Med_Key 7 is stored as -7, which the later branches test
                                    ' for.
                                    prevMedKy3 = -.Med_Key
                                ' A scheduled row that was not administered records the positive
                                ' key.
                                ElseIf .Sched_Time > 0 AndAlso .Sched_Time < 2400 Then
                                    prevMedKy3 = .Med_Key
                                ElseIf prevStudKy = .Student_Key AndAlso
                                        prevMedKy3 = .Med_Key AndAlso
                                        prevMedNo3 = .Med_No \ 10000 Then
                                    ' If the previous unadministered row of the same group had a
                                    ' different sequence, that previous row is marked.
                                    If prevSeqNo <> .Med_No_SeqNo Then
                                        allNeg1 = allNeg1.Substring(0, indxMeds - 1) & "*" & allNeg1.Substring(indxMeds)
                                    End If
                                ElseIf prevStudKy = .Student_Key AndAlso
                                        prevMedKy3 = -.Med_Key AndAlso
                                        prevMedNo3 = .Med_No \ 10000 Then
                                    ' If the previous administered row of the same group had a
                                    ' different sequence, this unadministered row is marked
                                    ' instead.
                                    If prevSeqNo <> .Med_No_SeqNo Then
                                        If indxMeds = Me.Count - 1 Then
                                            allNeg1 = allNeg1.Substring(0, indxMeds) & "*"
                                        Else
                                            allNeg1 = allNeg1.Substring(0, indxMeds) & "*" &
                                                allNeg1.Substring(indxMeds + 1)
                                        End If
                                    End If
                                Else
                                    prevMedKy3 = .Med_Key
                                End If
' Rows marked above jump here, so the previous-row trackers and the log pop still happen for them.
MedMarked:
                                prevStudKy = .Student_Key
                                prevMedNo3 = .Med_No \ 10000
                                prevSeqNo = .Med_No_SeqNo
                                ' This uses the same conditions as the today path for turning
                                ' leftover logs into extra rows, but here the copies are appended
                                ' at the end.
                                If lnkdLst_Meds.Count > 0 Then
                                    lnkdLst_Meds.RemoveAt(lnkdLst_Meds.Count - 1)
                                    If lnkdLst_Meds.Count > 0 Then
                                        If .Frequency.ToUpper.Contains("PRN") AndAlso
                                            (.Sched_Time < 1 OrElse .Sched_Time >= 2400) Then
                                            'Do Nothing
                                        ElseIf .ReasonMissed.ToUpper.Contains("WASTE") Then
                                            'Do Nothing
                                        ElseIf lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1).
                                            Student_Explanation.ToUpper.Contains("WASTE") Then
                                            'Do Nothing
                                        Else
                                            GoTo SkipOut
                                        End If
                                        Do While lnkdLst_Meds.Count > 0
                                            wrkgSchd2Med = New clsSchedMed(UserLst)
                                            wrkgSchd2Med = Me.Item(indxMeds).Copy(UserLst)
                                            currAdmnVisLogs = lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1)
                                            wrkgSchd2Med.Visit_No = currAdmnVisLogs.Visit_No
                                            wrkgSchd2Med.Admin_Time = currAdmnVisLogs.Time_In
                                            wrkgSchd2Med.ReasonMissed = ParseReasonMissed(currAdmnVisLogs.Student_Explanation)
                                            wrkgSchd2Med.Admitted_By = currAdmnVisLogs.Admitted_By
                                            wrkgSchd2Med.CanChange = (currAdmnVisLogs.Revision_No = 0 AndAlso
                                                                currAdmnVisLogs.Last_Changed.ToString("yyyy/MM/dd") =
                                                                Date.Today)
                                            If slidingDose Then
                                                wrkgMed = New Visit_Meds
                                                sql = "Student_Key = " & currAdmnVisLogs.Student_Key.ToString &
                                                        " And Visit_No = " & currAdmnVisLogs.Visit_No.ToString &
                                                        " And Med_Key = " & Me.Item(indxMeds).Med_Key.ToString &
                                                        " And Med_No = " & Me.Item(indxMeds).Med_No.ToString & " Order By Revision_No desc"
                                                If wrkgMed.Load_col(sql) > 0 Then
                                                    wrkgSchd2Med.Dosage = wrkgMed.Item(0).Dosage
                                                End If
                                            End If
                                            currAdmnVisLogs = Nothing

                                            wrkgSchd2Med.ReferenceNo = Me.GetHighestRefNo + 1
                                            ' Inserting at Count appends, beyond the loop's fixed
                                            ' bound. The space added to allNeg1 keeps its length
                                            ' equal to Count.
                                            Me.Insert(Me.Count, wrkgSchd2Med)
                                            LoadData += 1
                                            allNeg1 &= " "
                                            lnkdLst_Meds.RemoveAt(lnkdLst_Meds.Count - 1)
                                            ' A non-PRN row gets at most one extra copy; a PRN row
                                            ' takes every remaining log.
                                            If Not .Frequency.ToUpper.Contains("PRN") Then Exit Do
                                        Loop
                                    End If
                                End If
                            Else
                                ' Procedure logs are refetched when the student, procedure number
                                ' or sequence differs from the last one used.
                                If lnkdLst_Meds.Count > 0 Then
                                    If lnkdLst_Meds.Item(0).Student_Key <> .Student_Key OrElse
                                           prevMedKy <> .Med_No OrElse
                                           currSeqNo <> .Seq_No Then
                                        lnkdLst_Meds = Get_Visit_Info(.Student_Key, .Med_Key, .Med_No, dat, .Seq_No)
                                    End If
                                Else
                                    If Not readOnlyAllRecs Then
                                        lnkdLst_Meds = Get_Visit_Info(.Student_Key, .Med_Key, .Med_No, dat, .Seq_No)
                                    End If
                                End If
                                prevMedKy = .Med_No
                                If lnkdLst_Meds.Count = 0 OrElse
                                    readOnlyAllRecs Then
                                    currAdmnVisLog = New Visit_Log
                                Else
                                    currAdmnVisLog = lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1)
                                End If
                                If Not allRecs Then
                                    If .Sched_Time < 1 OrElse .Sched_Time > 2400 Then
                                        If currAdmnVisLog.Time_In < 1 OrElse currAdmnVisLog.Time_In > 2400 Then
                                            If indxMeds = Me.Count - 1 Then
                                                allNeg1 = allNeg1.Substring(0, indxMeds) & "*"
                                            Else
                                                allNeg1 = allNeg1.Substring(0, indxMeds) & "*" &
                                                    allNeg1.Substring(indxMeds + 1)
                                            End If
                                            GoTo ProcMarked
                                        End If
                                    End If
                                End If

                                If currAdmnVisLog.Visit_No >= 1 Then
                                    .Visit_No = currAdmnVisLog.Visit_No
                                    .Admin_Time = currAdmnVisLog.Time_In
                                    .ReasonMissed = ParseReasonMissed(currAdmnVisLog.Student_Explanation)
                                    .Admitted_By = currAdmnVisLog.Admitted_By
                                    .CanChange = (currAdmnVisLog.Revision_No = 0 AndAlso
                                                            currAdmnVisLog.Last_Changed.ToString("yyyy/MM/dd") =
                                                            Date.Today)
                                    ' This mirrors the medication marking but compares Seq_No
                                    ' through prevSeqNo3, and stores the negated procedure number
                                    ' once a row was administered.
                                    If prevStudKy = .Student_Key AndAlso
                                        prevMedKy3 = .Med_No AndAlso
                                        prevSeqNo3 <> .Seq_No AndAlso
                                        Me.Item(indxMeds - 1).Admin_Time > 0 Then
                                        allNeg1 = allNeg1.Substring(0, indxMeds - 1) & "*" & allNeg1.Substring(indxMeds)
                                    End If
                                    prevMedKy3 = -.Med_No
                                ElseIf .Sched_Time > 0 AndAlso .Sched_Time < 2400 Then
                                    prevMedKy3 = .Med_No
                                ElseIf prevStudKy = .Student_Key AndAlso prevMedKy3 = .Med_No Then
                                    If prevSeqNo3 <> .Seq_No Then
                                        allNeg1 = allNeg1.Substring(0, indxMeds - 1) & "*" & allNeg1.Substring(indxMeds)
                                    End If
                                ElseIf prevStudKy = .Student_Key AndAlso prevMedKy3 = -.Med_No Then
                                    If prevSeqNo3 <> .Seq_No Then
                                        If indxMeds = Me.Count - 1 Then
                                            allNeg1 = allNeg1.Substring(0, indxMeds) & "*"
                                        Else
                                            allNeg1 = allNeg1.Substring(0, indxMeds) & "*" &
                                                allNeg1.Substring(indxMeds + 1)
                                        End If
                                    End If
                                Else
                                    prevMedKy3 = .Med_No
                                End If
ProcMarked:
                                prevStudKy = .Student_Key
                                prevSeqNo3 = .Seq_No
                                ' For procedures, extra logs become appended copies only for PRN
                                ' rows without a scheduled time from 1 to 2399.
                                If lnkdLst_Meds.Count > 0 Then
                                    lnkdLst_Meds.RemoveAt(lnkdLst_Meds.Count - 1)
                                    If lnkdLst_Meds.Count > 0 AndAlso
                                            .Frequency.ToUpper.Contains("PRN") Then
                                        If .Sched_Time < 1 Then
                                            'do nothing
                                        ElseIf .Sched_Time >= 2400 Then
                                            'do nothing
                                        Else
                                            GoTo SkipOut
                                        End If
                                        Do While lnkdLst_Meds.Count > 0
                                            wrkgSchd2Med = New clsSchedMed(UserLst)
                                            wrkgSchd2Med = Me.Item(indxMeds).Copy(UserLst)
                                            currAdmnVisLogs = lnkdLst_Meds.Item(lnkdLst_Meds.Count - 1)
                                            wrkgSchd2Med.Visit_No = currAdmnVisLogs.Visit_No
                                            wrkgSchd2Med.Admin_Time = currAdmnVisLogs.Time_In
                                            wrkgSchd2Med.ReasonMissed = ParseReasonMissed(currAdmnVisLogs.Student_Explanation)
                                            wrkgSchd2Med.Admitted_By = currAdmnVisLogs.Admitted_By
                                            wrkgSchd2Med.CanChange = (currAdmnVisLogs.Revision_No = 0 AndAlso
                                                                currAdmnVisLogs.Last_Changed.ToString("yyyy/MM/dd") =
                                                                Date.Today)
                                            currAdmnVisLogs = Nothing

                                            wrkgSchd2Med.ReferenceNo = Me.GetHighestRefNo + 1
                                            Me.Insert(Me.Count, wrkgSchd2Med)
                                            LoadData += 1
                                            allNeg1 &= " "
                                            lnkdLst_Meds.RemoveAt(lnkdLst_Meds.Count - 1)
                                        Loop
                                    End If
                                End If
                            End If

' Both the medication and the procedure branch jump here to leave the remaining logs unused for
' this row.
SkipOut:
                        End With 'Me.Item(indxMeds)

                    Next indxMeds
                    ' The backward removal keeps each remaining "*" aligned with its row. Each
                    ' removed PRN row subtracts 1 from the result.
                    For jh = Me.Count - 1 To 0 Step -1
                        If allNeg1.Substring(jh, 1) = "*" Then
                            If Me.Item(jh).Frequency.ToUpper.Contains("PRN") Then
                                LoadData -= 1
                            End If
                            Me.RemoveAt(jh)

                        End If
                    Next jh
                End If
                ' Runs after either date path, so blanks are considered for today and for other
                ' dates.
                LoadData += AddExtraPRNs(dat)

            End If
            ' Runs even when the query returned no rows.
            Call reCalcMedsRemaining(Me)
        Catch ex As Exception
            ' When HandleError returns True, the exception is rethrown to the caller. Otherwise
            ' the method returns -1. Finally closes the reader in every case.
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Display Or
             Error_Handler.ErrGroups.Unassigned, 235493,
             "Error retrieving Day's Meds data.", ex,
             "No remedy is available.", "clsSchedMeds:LoadData") Then
                Throw
            End If
            LoadData = -1
        Finally
            StartDB.DB_Access.CloseDataReader(RS)
        End Try

    End Function 'LoadData

    ''' <summary>
    ''' For the PRN row at indx, searches the other PRN rows of the same group (same key format as
    ''' AddExtraPRNs) for an unadministered one. Returns that row's index when one is found in time,
    ''' -2 when the given row was administered without a scheduled time and no other blank is found,
    ''' and -1 in every other case, including a bad index or a non-PRN row.
    ''' </summary>
    Public Function NeedsBlankPRN(indx As Integer) As Integer
        Dim currKey As String, testKey As String, inds As Integer,
            tmpCurr As Integer, prevFnd As Integer = -1
        NeedsBlankPRN = prevFnd
        If indx < 0 OrElse indx >= Me.Count Then Return prevFnd
        With Me.Item(indx)
            If Not .Frequency.ToUpper.Contains("PRN") Then Return prevFnd
            If .Med_Key = -1 Then
                currKey = .Student_Key.ToString & "-" & .Med_No.ToString
            Else
                currKey = .Student_Key.ToString & "-" & .Med_Key.ToString &
                        "-" & .Med_No.ToString
            End If
            ' tmpCurr is 1 when the given row is itself unadministered or was given at a scheduled
            ' time, and 0 when it was given with no scheduled time.
            If .Admin_Time < 1 OrElse .Admin_Time > 2400 Then
                tmpCurr = 1
            ElseIf .Sched_Time < 1 OrElse .Sched_Time > 2400 Then
                tmpCurr = 0
            Else
                tmpCurr = 1
            End If
        End With
        With Me
            For inds = 0 To .Count - 1
                With .Item(inds)
                    If inds = indx Then Continue For
                    If Not .Frequency.ToUpper.Contains("PRN") Then Continue For
                    If .Med_Key = -1 Then
                        testKey = .Student_Key.ToString & "-" & .Med_No.ToString
                    Else
                        testKey = .Student_Key.ToString & "-" &
                        .Med_Key.ToString & "-" & .Med_No.ToString
                    End If
                    If testKey <> currKey Then Continue For
                    ' With tmpCurr at 1, the first unadministered match is returned. With tmpCurr
                    ' at 0, the first match only raises it, so a second match is returned. For
                    ' example, row 3 given at 1015 with no schedule and a single blank row 7 yield
                    ' -1; a further blank row 9 yields 9.
                    If .Admin_Time < 1 OrElse .Admin_Time > 2400 Then
                        If tmpCurr >= 1 Then
                            prevFnd = inds
                            Return prevFnd
                        End If
                        tmpCurr = 1
                    End If
                End With 'P1.Item(inds)
            Next inds
        End With
        If tmpCurr = 0 Then
            prevFnd = -2
        Else
            prevFnd = -1
        End If
        NeedsBlankPRN = prevFnd
    End Function 'NeedsBlankPRN
    ''' <summary>
    ''' Reduces a visit's explanation text to its reason. It cuts everything from the first "(",
    ''' drops a leading "[...]" tag, and drops a "Missed...:" prefix. For example, "[A] Missed: Sick
    ''' (note)" becomes "Sick". Empty input returns empty.
    ''' </summary>
    Private Function ParseReasonMissed(reasn As String) As String
        Dim parenPos As Integer, colonPos As Integer
        ParseReasonMissed = reasn
        If reasn.Length > 0 Then
            parenPos = reasn.IndexOf("(")
            If parenPos > -1 Then 'had 1 instead of 0.  in the event that parenPos = 0...
                ParseReasonMissed = reasn.Substring(0, parenPos).Trim
            End If
            If ParseReasonMissed.StartsWith("[") Then
                parenPos = ParseReasonMissed.IndexOf("]")
                If parenPos > 0 Then
                    ' The added space keeps Substring in range when "]" is the last character. For
                    ' example, "[A]" gives " ", which trims to "".
                    ParseReasonMissed = (ParseReasonMissed & " ").Substring(parenPos + 1).Trim
                End If
            End If
            If ParseReasonMissed.StartsWith("Missed") Then
                colonPos = ParseReasonMissed.IndexOf(":"c)
                ' The colon must not be the last character, so "Missed:" alone is returned
                ' unchanged.
                If colonPos > -1 AndAlso colonPos + 1 < ParseReasonMissed.Length Then
                    ParseReasonMissed = ParseReasonMissed.Substring(colonPos + 1).Trim
                End If
            End If
        End If
    End Function 'ParseReasonMissed

    ''' <summary>
    ''' Sorts by one key. The secondary key is chosen by the three-argument overload, and the order
    ''' is ascending.
    ''' </summary>
    Public Sub SortMe(Index As Integer)
        SortMe(Index, -1, False)
    End Sub
    Public Sub SortMe(index As Integer, index2 As Integer)
        SortMe(index, index2, False)
    End Sub
    ''' <summary>
    ''' Builds one sort string per row from the primary key index, the secondary key index2 and, as
    ''' a third key, the admin time (code 2) unless 2 is already used. Sorts the strings, then
    ''' rebuilds the list in that order. index -1 only reverses the current order. index2 -1
    ''' defaults to name (3), or to scheduled time (1) when the primary key is the name.
    ''' </summary>
    Public Sub SortMe(index As Integer, index2 As Integer, reverse As Boolean)
        Dim Count As Integer
        Count = Me.Count
        If Count < 2 Then Exit Sub
        If index = -1 Then
            Me.Reverse()
            Exit Sub
        End If
        If index2 = -1 Then
            If index = 3 Then
                index2 = 1
            Else
                index2 = 3
            End If
        End If
        'could put everything into a Generic String List and let the compare function locate
        'the appropriate data. But at least for the immediate future I want built this way.
        Dim indx As Integer, currVal As String, strngAdd As Integer
        'All values will be converted to a string format to allow for easy conversion
        ' and mixed sorting
        Dim strngArr(Count - 1) As String, sortIndx(Count - 1) As Integer
        Dim SM As clsSchedMed, sortedMeds As clsSchedMeds
        ' Count is reused as the array position, starting at -1 and incremented before each store.
        Count = -1
        For Each SM In Me
            currVal = ""
            For indx = 0 To 2
                If indx = 0 Then
                    strngAdd = index
                ElseIf indx = 1 Then
                    strngAdd = index2
                ElseIf index <> 2 AndAlso index2 <> 2 Then
                    strngAdd = 2
                Else
                    strngAdd = -99
                End If
                Select Case strngAdd
                    Case 1
                        ' Times from 1 to 2359 are zero-padded to four digits (800 gives "0800").
                        ' Any other value becomes "9999", so unscheduled rows sort last.
                        If SM.Sched_Time > 0 AndAlso SM.Sched_Time < 2360 Then
                            currVal &= SM.Sched_Time.ToString("0000")
                        Else
                            currVal &= "9999"
                        End If
                    Case 2
                        ' Admin times from 1 to 2400 are zero-padded to four digits (930 gives
                        ' "0930"), so string order matches time order.
                        If SM.Admin_Time < 1 OrElse SM.Admin_Time > 2400 Then
                            currVal &= SM.Admin_Time.ToString("9999")
                        Else
                            currVal &= SM.Admin_Time.ToString("0000")
                        End If
                    Case 3
                        ' Padding the text keys to fixed widths keeps the next key at the same
                        ' offset for values up to that width.
                        currVal &= SM.FullName.PadRight(20, " "c).ToUpper
                    Case 4
                        currVal &= SM.Med_Name.PadRight(12, " "c).ToUpper
                    Case 5
                        currVal &= SM.Dosage.PadRight(8, " "c).ToUpper
                    Case 6
                        ' Fixed integer and decimal digits make the numeric levels and grades
                        ' compare correctly as strings.
                        currVal &= SM.Current_Level.ToString("00000.00")
                    Case 7
                        currVal &= SM.Grade.ToString("00")
                    Case 8
                        currVal &= SM.Strength.PadRight(8, " "c).ToUpper
                    Case 9
                        currVal &= SM.Admitted_By.PadRight(3, " "c).ToUpper
                    Case 10
                        currVal &= SM.TeacherName.PadRight(20, " "c).ToUpper
                End Select
            Next indx
            Count += 1
            strngArr(Count) = currVal
        Next SM
        ' The rebuild below reads sortIndx(i) as the original position of the i-th row in sorted
        ' order.
        Call Sort_strs(strngArr, sortIndx)

        'rebuild the collection to reflect the changes in order.
        sortedMeds = New clsSchedMeds
        Count = 0
        For indx = 0 To Me.Count - 1
            SM = Me.Item(sortIndx(indx))
            sortedMeds.Add(SM)
            SM = Nothing
        Next indx
        ' The same row objects are put back in sorted order. reverse then flips them for a
        ' descending sort.
        Me.Clear()
        Me.AddRange(sortedMeds)
        If reverse Then Me.Reverse()
    End Sub

    ''' <summary>
    ''' Reloads one student's rows for dat with allRecs set, into a separate list. Removes that
    ''' student's rows from this list and appends the fresh ones with new reference numbers. Returns
    ''' LoadData's result; on -1, this list is left untouched.
    ''' </summary>
    Public Function UpdateRec(StudKey As Integer, dat As Date, schlList As String, ByRef UserLst As NA_Users) As Integer
        Try
            ' Update their med data
            Dim P1 As New clsSchedMeds, incr As Integer
            ' The filter "std.Student_Key = n" passes the alias check in both Where clause
            ' builders, so the query is limited to that student.
            UpdateRec = P1.LoadData(dat, True, schlList, "std.Student_Key = " & StudKey.ToString, UserLst)
            If UpdateRec = -1 Then Exit Function
            ' incr becomes the highest reference number across all current rows, including those
            ' about to be removed. New numbers therefore never reuse an old one: a highest value
            ' of 41 gives the new rows 42, 43 and so on.
            incr = -1
            ' The loop runs backwards so RemoveAt does not skip rows.
            For indx = Me.Count - 1 To 0 Step -1
                If incr < Me.Item(indx).ReferenceNo Then incr = Me.Item(indx).ReferenceNo
                If Me.Item(indx).Student_Key = StudKey Then Me.RemoveAt(indx)
            Next indx
            incr += 1
            For indx = 0 To P1.Count - 1
                P1.Item(indx).ReferenceNo = incr + indx
            Next indx
            ' The new rows go to the end of the list, not into their former positions, so callers
            ' needing order must call SortMe.
            Me.AddRange(P1)
        Catch ex As Exception
            ' When HandleError returns True, the exception is rethrown. Otherwise the method
            ' returns whatever value UpdateRec held when the error occurred.
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Display Or
             Error_Handler.ErrGroups.Unassigned, 235493,
             "Error updating Day's Meds data.", ex,
      "No remedy is available.", "clsSchedMeds:UpdateRec") Then
                Throw
            End If
        End Try
    End Function 'UpdateRec
End Class
