' Holds one student's medication records from the MedGeneral table, keyed by Student_Key, Med_Key
' and Med_No, each record owning a Doses list and a Tracking list. Get_Meds clears the collection,
' stamps FetchTime and loads rows through Load_col; SetInUse then decides which records still
' count as new. AddChangeRec and SubstituteMed change records in memory and set Modified flags,
' which DB_Update_SubTables reads to decide which child lists to write or delete. The constructor
' must run InitLocalVars first, because the SQL builders read lclTableName and the error handlers
' read lclClsName. Option Compare Text makes plain string comparisons here, such as the strength
' check in SubstituteMed, case-insensitive.
Option Compare Text

<System.Runtime.InteropServices.ComVisible(False)>
Public Class MedGenerals : Inherits GenericDBTable(Of MedGeneral)
    Public Const TblName As String = "MEDZ"   'the flag Student.Modified knows this table by

    ''' <summary>
    ''' Set by the error handler in the Catch blocks; when True, the caught exception is thrown
    ''' again to the caller.
    ''' </summary>
    Dim rethrow As Boolean
    ''' <summary>
    ''' Filled by InitLocalVars through ByRef arguments; lclTableName is the table name placed in
    ''' the generated DELETE statements.
    ''' </summary>
    Dim lclClsName, lclTableName, lclObjType, lclDfltSortOrder As String
    Dim lclNeedKey, lclMirror, lclIgnoreInvalidRecs As Boolean
    ''' <summary>
    ''' Starts at construction time and is reset by Get_Meds just before each load.
    ''' </summary>
    Dim lclFetchTime As Date

    Public Sub New()
        ' The fields are passed ByRef so that the override below writes the class name, table
        ' name, object type and sort order straight into them.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
        lclFetchTime = Date.Now
    End Sub
    ''' <summary>
    ''' Supplies the table settings: rows sort by Student_Key, Med_Key, Med_No, and NeedKey is False
    ''' because the composite key comes from the data, not from a generated number.
    ''' </summary>
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "MedGenerals"
        TableName = "MedGeneral"
        ObjType = "MedGeneral"
        DfltSortOrder = "Student_Key, Med_Key, Med_No"
        NeedKey = False
        IgnoreInvalidRecs = False
    End Sub

    Public Property FetchTime As Date
        Get
            Return lclFetchTime
        End Get
        Set(value As Date)
            If IsDBNull(value) Then
                lclFetchTime = Date.Now
            Else
                lclFetchTime = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' For a record that is still new, this only adds a tracking row and returns False. For an
    ''' existing record, a copy with its doses closed is kept as history, and medG itself becomes a
    ''' new record under the next Med_No with renumbered doses and tracking. Example: if the highest
    ''' Med_No for this Med_Key is 2, the copy keeps the old number and medG becomes Med_No 3.
    ''' </summary>
    Public Function AddChangeRec(ByRef medG As MedGeneral) As Boolean
        Dim seqNo As Short
        Dim i, idx, tNo As Integer

        'Called when a med generals strength/med level has been changed
        '   retuens true if this a "History" record
        '   returns false if the med table changed only (no history to record)

        If medG.IsNew Then
            'not history; just changed the record
            AddChangeRec = False

            ' Expired new medications get no tracking row; the others get one dated today, and the
            ' Track flag makes DB_Update_SubTables write the tracking list.
            If medG.hasExpired <> SharedFns.BooleanCheck.IsTrue Then
                medG.Tracking.Add(New MedTrack)
                With medG.Tracking(medG.Tracking.Count - 1)
                    .Student_Key = medG.Student_Key
                    .Med_Key = medG.Med_Key
                    .Med_No = medG.Med_No
                    .Brought_Date = Date.Today
                    .IsNew = True
                End With
                medG.Modified("Track") = True
            End If
        Else
            'History record
            AddChangeRec = True

            'Create new history record
            Dim newRec As MedGeneral
            ' Copy builds new Doses and Tracking lists, so removing items from the history copy
            ' below leaves medG's lists unchanged.
            newRec = Copy(medG)

            'delete all inactive rows in newrec
            For i = newRec.Doses.Count - 1 To 0 Step -1
                ' Appending a space makes a dosage of exactly "0", or one that starts with "0 "
                ' such as "0 mg", match, while "0.5" and "05" do not.
                If (newRec.Doses(i).Dosage & " ").StartsWith("0 ") Then
                    newRec.Doses.RemoveAt(i)
                End If
            Next
            For i = newRec.Tracking.Count - 1 To 0 Step -1
                ' Walking from the end and stopping at one row keeps at least one tracking row in
                ' the history copy, even if its Brought_Date is before 1900.
                If newRec.Tracking.Count = 1 Then Exit For
                If newRec.Tracking(i).Brought_Date < New Date(1900, 1, 1) Then
                    newRec.Tracking.RemoveAt(i)
                End If
            Next
            ' The history copy joins the collection under the old Med_No before medG is
            ' renumbered.
            Add(newRec)

            With medG
                .IsNew = True
                .Med_No = 1 + GetHighestMed_No(.Med_Key)
                .Doc_Seq_No = 0
            End With

            'need to fix the current signature level number too.
            seqNo = GetCurrentSeq_No(medG.Med_Key, medG.Med_No)

            'Change current Medication}
            ' mark the doses as current
            For Each dose As MedDose In newRec.Doses
                dose.IsNew = False
                ' Any dose that is still open, either ending today or later or holding the unset
                ' date below 1/3/1900, is closed as of yesterday so the history copy shows it as
                ' ended.
                If dose.EndDate >= Date.Today OrElse dose.EndDate < #1/3/1900# Then dose.EndDate = Date.Today.AddDays(-1)
            Next

            With newRec
                For i = 0 To .Tracking.Count - 1
                    ' History tracking rows already exist in the database, so they are marked not
                    ' new.
                    .Tracking(i).IsNew = False
                Next
                'make sure that all the records get moved to the doc for the change log (including inactive ones)
                .Modified("All") = True
            End With

            ' tNo counts the unexpired tracking rows already seen at higher indexes during the
            ' backward walk.
            tNo = 0
            ' Expired rows are removed, except that row 0 is reused as a fresh row when nothing
            ' later survived. Example: with three expired rows, rows 2 and 1 are removed and row 0
            ' is reset; if only row 1 is unexpired, row 2 is removed, row 1 moves to the new
            ' Med_No, and row 0 is removed.
            For i = medG.Tracking.Count - 1 To 0 Step -1
                If medG.Tracking(i).Expiration_Date < Date.Today Then
                    'have found an expired 'tract' record
                    If i = 0 And tNo = 0 Then
                        'only delete the last one; let it become the current; and remainming expired recs
                        With medG.Tracking(i)
                            .Med_No = medG.Med_No
                            .Brought_Date = Date.Today
                            .Expiration_Date = New Date(1900, 1, 1)
                            .Start_Level = 0
                            .Current_Level = 0
                            .IsNew = True
                        End With
                    Else
                        'all other rows are deleted
                        medG.Tracking.RemoveAt(i)
                    End If
                Else
                    ' Unexpired tracking rows move to the new Med_No and are inserted again as new
                    ' rows.
                    With medG.Tracking(i)
                        .Med_No = medG.Med_No
                        .IsNew = True
                        tNo += 1
                    End With
                End If
            Next

            'Create new substitution record
            seqNo += 1

            ' Dose numbering runs backward, so with three non-blank doses at indexes 0, 1 and 2
            ' they get DoseTime_No 2, 1 and 0; doses with a blank Dosage are removed.
            idx = -1
            For i = medG.Doses.Count - 1 To 0 Step -1
                If medG.Doses(i).Dosage.Trim.Length > 0 Then

                    With medG.Doses(i)
                        .IsNew = True
                        .Med_No = medG.Med_No
                        ' seqNo is one past the highest Seq_No that GetCurrentSeq_No found for the
                        ' new Med_No, so every kept dose shares a fresh sequence number.
                        .Seq_No = seqNo
                        idx += 1
                        .DoseTime_No = idx

                        .Dose_No = .Calc_Dose_No
                        .StartDate = Date.Today
                        ' An end date that has already passed is reset to the unset date, so the
                        ' carried-over dose stays open under the new record.
                        If .EndDate < Date.Today Then .EndDate = New Date(1900, 1, 1)
                    End With
                Else
                    medG.Doses.RemoveAt(i)
                End If
            Next
            medG.Modified("All") = True
        End If
    End Function
    ''' <summary>
    ''' Always returns -1 and leaves the record unchanged; the key columns are set by the callers.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As MedGeneral) As Integer
        AssureKeyIsSet = -1
    End Function
    Public Overrides Function AssureKeyIsSet(ByRef rec As MedGeneral, ByVal nextKy As Integer) As Integer
        AssureKeyIsSet = -1
    End Function
    ''' <summary>
    ''' With an empty collection, this returns a statement that deletes every row for student Ky
    ''' when Ky &gt; 0, and an empty string otherwise. With records, it deletes the rows of the
    ''' first record's student whose Med_Key/Med_No pair is not in the collection. Example: pairs
    ''' (5,1) and (5,2) give "... Where Student_Key = s And Not ((Med_Key = 5 And Med_No = 1) OR
    ''' (Med_Key = 5 And Med_No = 2))".
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        Dim outstrng As New Text.StringBuilder

        If Me.Count = 0 Then
            If Ky > 0 Then
                outstrng.Append("Delete From " & lclTableName)
                outstrng.Append(" Where Student_Key = " & Ky.ToString)
            End If
        Else
            outstrng.Append("Delete From " & lclTableName)
            outstrng.Append(" Where Student_Key = " & Me(0).Student_Key.ToString)
            outstrng.Append(" And Not (")
            For i As Integer = 0 To Me.Count - 1
                If i > 0 Then outstrng.Append(" OR ")
                outstrng.Append("(Med_Key = " & Prep_Fld(Me(i).Med_Key))
                outstrng.Append(" And Med_No = " & Prep_Fld(Me(i).Med_No) & ")")
            Next
            outstrng.Append(")")
        End If

        BuildDeleteStatement = outstrng.ToString
    End Function
    ''' <summary>
    ''' Copies the listed scalar fields one by one and rebuilds both child lists item by item
    ''' through MedDoses.Copy and MedTracks.Copy; the Modified flags are not among the copied
    ''' fields.
    ''' </summary>
    Public Shared Function Copy(ByRef fromMed As MedGeneral) As MedGeneral
        Copy = New MedGeneral
        With Copy
            With fromMed
                Copy.Student_Key = _
                            .Student_Key
                Copy.Med_Key = _
                            .Med_Key
                Copy.Med_No = _
                            .Med_No
                Copy.Strength = _
                            .Strength
                Copy.Phys_Sig = _
                            .Phys_Sig
                Copy.Parent_Sig = _
                            .Parent_Sig
                Copy.Student_Take_Home = _
                            .Student_Take_Home
                Copy.SHARS_Reimb = _
                            .SHARS_Reimb
                Copy.Doc_Seq_No = _
                            .Doc_Seq_No
                Copy.Instructions = _
                            .Instructions
                Copy.IsNew = _
                            .IsNew
            End With

            .Doses = New MedDoses
            For idx As Integer = 0 To fromMed.Doses.Count - 1
                .Doses.Add(MedDoses.Copy(fromMed.Doses(idx)))
            Next

            .Tracking = New MedTracks
            For idx As Integer = 0 To fromMed.Tracking.Count - 1
                .Tracking.Add(MedTracks.Copy(fromMed.Tracking(idx)))
            Next
        End With
    End Function
    ''' <summary>
    ''' Returns the base count; ExpSort and the other loops here use it as their bound.
    ''' </summary>
    Public Overloads Function Count() As Integer
        Count = MyBase.Count
    End Function
    ''' <summary>
    ''' A child list is inserted only when it has items, so empty lists cause no database call.
    ''' </summary>
    Public Overrides Sub DB_Add_SubTables(dbtyp As Short, ByRef rec As MedGeneral)
        If rec.Doses.Count > 0 Then
            rec.Doses.DB_Add(dbtyp)
        End If
        If rec.Tracking.Count > 0 Then
            rec.Tracking.DB_Add(dbtyp)
        End If
    End Sub
    Public Overloads Sub DB_Delete(dbtyp As Short, student_ky As Integer)
        ' The -1 values mean "no Med_Key filter" and "no Med_No filter".
        DB_Delete(dbtyp, student_ky, -1, -1)
    End Sub
    Public Overloads Sub DB_Delete(dbtyp As Short, student_ky As Integer, Med_Key As Integer)
        DB_Delete(dbtyp, student_ky, Med_Key, -1)
    End Sub
    ''' <summary>
    ''' When dbtyp is -1, the global DBType is used. Med_Key narrows the delete only when it is
    ''' above 0, and Med_No only when Med_Key is also applied and Med_No &gt; -1. Example: (t, 12,
    ''' 4, -1) deletes every Med_No of medication 4 for student 12. Failures are logged under code
    ''' 235153.
    ''' </summary>
    Public Overloads Sub DB_Delete(dbtyp As Short, student_ky As Integer, Med_Key As Integer, Med_No As Integer)
        Dim sql As String
        Dim rc As Integer = 0
        Dim db As Short
        Try
            If dbtyp = -1 Then
                db = NA_Globals.DBType
            Else
                db = dbtyp
            End If
            sql = "DELETE FROM " & lclTableName
            sql &= " WHERE Student_Key = " & student_ky.ToString
            If Med_Key > 0 Then
                sql &= " AND Med_Key = " & Med_Key.ToString
                If Med_No > -1 Then
                    sql &= " AND Med_No = " & Med_No.ToString
                End If
            End If

            DB_Access.Run_SQL_Cmd(db, sql, rc)
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm,
                                                    235153, "Error deleting records from database.",
                                                    ex, "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
    End Sub
    ''' <summary>
    ''' Each child list is written only when its Modified flag is set. An empty list becomes a
    ''' delete: the list's own delete statement for the student has its "-999" placeholder replaced
    ''' by this Med_Key, and for doses it is further limited to this Med_No. The tracking delete is
    ''' limited by Med_Key only.
    ''' </summary>
    Public Overrides Sub DB_Update_SubTables(dbtyp As Short, ByRef rec As MedGeneral)
        Dim stdtKy As Integer = rec.Student_Key
        Dim rc As Integer

        If rec.Modified("Dose") Then
            If rec.Doses.Count = 0 Then
                rc = 0
                Dim newdeletesql As String = rec.Doses.BuildDeleteStatement(rec.Student_Key)
                newdeletesql = newdeletesql.Replace("-999", Prep_Fld(rec.Med_Key)) & " And Med_No = " & Prep_Fld(rec.Med_No)
                ' Assigning dbtyp here means the tracking step below also uses the resolved type.
                If dbtyp = -1 Then dbtyp = NA_Globals.DBType
                DB_Access.Run_SQL_Cmd(dbtyp, newdeletesql, rc)

            Else
                rec.Doses.DB_Update(dbtyp, stdtKy)
            End If
        End If

        If rec.Modified("Track") Then
            If rec.Tracking.Count = 0 Then
                ' delete the table
                rc = 0
                Dim newdeletesql As String = rec.Tracking.BuildDeleteStatement(rec.Student_Key)
                newdeletesql = newdeletesql.Replace("-999", Prep_Fld(rec.Med_Key))
                If dbtyp = -1 Then dbtyp = NA_Globals.DBType
                DB_Access.Run_SQL_Cmd(dbtyp, newdeletesql, rc)

            Else
                rec.Tracking.DB_Update(dbtyp, stdtKy)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Sorts the records by medication code, then Med_No, by building one fixed-width key per
    ''' record. Example: code "ASA" with Med_No 3 becomes "ASA" padded to 30 characters followed by
    ''' "03". The padding keeps Med_No from being compared against the characters of a longer code.
    ''' Collections with fewer than two records are left as they are.
    ''' </summary>
    Public Sub ExpSort()
        Dim tempStr As String
        Dim j As Integer = Count - 1
        Dim newList As MedGenerals
        Dim medLst As MedsList

        If j < 1 Then Exit Sub
        Dim output(j) As String
        Dim recOrder(j) As Integer

        ' builds a table of codes and names
        medLst = New MedsList
        medLst.Load_col("", False, NA_Globals.DBType)

        For j = 0 To Count - 1
            With Me(j)
                tempStr = medLst.Get_Code(.Med_Key).PadRight(30, " "c)
                tempStr &= .Med_No.ToString("00")
            End With
            output(j) = tempStr
        Next
        ' recOrder comes back holding, for each sorted position, the original index of that
        ' record, as the copy loop below reads it.
        SharedFns.Sort_strs(output, recOrder)

        ' now load them into this object in proper sequence
        newList = New MedGenerals
        For i As Integer = 0 To Me.Count - 1
            With Me(recOrder(i))
                newList.Add(Me(recOrder(i)))
            End With
        Next


        ' The same record objects are put back in sorted order; none are copied.
        Me.Clear()

        Me.AddRange(newList)

        newList = Nothing

    End Sub
    Public Overloads Function Get_Index(ky As Short) As Integer
        ' Matches any Med_No.
        Get_Index = Get_Index(ky, -1)
    End Function
    ''' <summary>
    ''' Returns the index of the first record with this Med_Key and, when mednum &gt; -1, this
    ''' Med_No; returns -1 if there is none.
    ''' </summary>
    Public Overloads Function Get_Index(ky As Short, mednum As Integer) As Integer
        Dim i As Integer
        Get_Index = -1
        Dim fnd As Boolean = (mednum > -1)
        For i = 0 To Me.Count - 1
            If ky = Me(i).Med_Key Then
                If fnd Then
                    If mednum <> Me(i).Med_No Then Continue For
                    Get_Index = i
                    Exit For
                Else
                    Get_Index = i
                    Exit For
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Among the records with this Med_Key whose Strength matches case-insensitively, returns the
    ''' index of the one with the highest Med_No; on equal Med_No the first one found is kept, and
    ''' -1 means no match.
    ''' </summary>
    Public Overloads Function Get_Index(ky As Short, strngTxt As String) As Integer
        Dim i, maxMedNo As Integer
        Get_Index = -1


        maxMedNo = -1
        For i = 0 To Me.Count - 1
            With Me(i)
                If ky = .Med_Key Then
                    If String.Compare(.Strength, strngTxt, StringComparison.InvariantCultureIgnoreCase) = 0 _
                    Then
                        If maxMedNo < .Med_No Then
                            maxMedNo = .Med_No
                            Get_Index = i
                        End If
                    End If
                End If
            End With
        Next
    End Function
    ''' <summary>
    ''' Returns the first record of this medication that holds a dose with the given Dose_No, or -1.
    ''' </summary>
    Public Function Get_Index_ByMedDose(ky As Short, dosNum As Integer) As Integer
        Dim i, j As Integer
        For i = 0 To Me.Count - 1
            If ky = Me(i).Med_Key Then
                For j = 0 To Me(i).Doses.Count - 1
                    If dosNum = Me(i).Doses(j).Dose_No Then
                        Return i
                    End If
                Next
            End If
        Next
        Return -1
    End Function
    Public Overloads Function Get_Meds(student_ky As Integer) As Integer
        Get_Meds = Get_Meds(student_ky, 0, -1, -1)
    End Function
    Public Overloads Function Get_Meds(student_ky As Integer, Med_Key As Short) As Integer
        Get_Meds = Get_Meds(student_ky, Med_Key, -1, -1)
    End Function
    Public Overloads Function Get_Meds(student_ky As Integer, Med_Key As Short, Med_No As Integer) As Integer
        Get_Meds = Get_Meds(student_ky, Med_Key, Med_No, -1)
    End Function
    ''' <summary>
    ''' Med_Key 0 loads all of the student's medications, and dbtyp -1 uses the global DBType. The
    ''' result is whatever Load_col returns.
    ''' </summary>
    Public Overloads Function Get_Meds(student_ky As Integer, Med_Key As Short, Med_No As Integer, ByVal dbtyp As Short) As Integer
        Dim where_header As String
        Clear()
        If dbtyp = -1 Then dbtyp = NA_Globals.DBType
        where_header = "Student_Key = " & student_ky.ToString
        If Med_Key > 0 Then
            where_header &= " AND Med_Key = " & Med_Key.ToString
            If Med_No > -1 Then
                where_header &= " AND Med_No = " & Med_No.ToString
            End If
        End If

        FetchTime = Date.Now
        Return Load_col(where_header, dbtyp)

    End Function
    Public Function GetCurrentDose_No(medKy As Short, strngNo As Integer) As Short
        Dim cDoseNo, curMax, i, j As Integer

        curMax = 0
        For i = 0 To Me.Count - 1
            With Me(i)
                If .Med_Key = medKy AndAlso .Med_No = strngNo Then
                    ' do not care about tracking record
                    For j = 0 To Me(i).Doses.Count - 1
                        ' \ binds tighter than Mod, so this takes digits 3 and 4 from the right.
                        ' Example: Dose_No 12345 gives 123 Mod 100 = 23. The result is 0 when no
                        ' record matches.
                        cDoseNo = Me(i).Doses(j).Dose_No \ 100 Mod 100
                        If cDoseNo > curMax Then
                            curMax = cDoseNo
                        End If
                    Next
                End If
            End With
        Next
        Return curMax
    End Function
    Public Function GetCurrentDose_No(medKy As Short, strngNo As Integer, asofDate As Date) As Short
        Dim cDoseNo, curMax, i, j As Integer

        curMax = 0
        For i = 0 To Me.Count - 1
            With Me(i)
                ' Same as the overload above, but only records available on asofDate are counted.
                If .Med_Key = medKy AndAlso .Med_No = strngNo AndAlso
                                                    .isAvailable(asofDate) Then
                    ' do not care about tracking record
                    For j = 0 To Me(i).Doses.Count - 1
                        cDoseNo = Me(i).Doses(j).Dose_No \ 100 Mod 100
                        If cDoseNo > curMax Then
                            curMax = cDoseNo
                        End If
                    Next
                End If
            End With
        Next
        Return curMax
    End Function
    ''' <summary>
    ''' Returns the highest Seq_No among the non-blank dosages of the matching records, or 0 when
    ''' there is none; AddChangeRec adds 1 to it for a new sequence.
    ''' </summary>
    Public Function GetCurrentSeq_No(medKy As Short, strngNo As Integer) As Short
        Dim seqNo, tempseq, curMax, i, j As Integer

        curMax = 0
        For i = 0 To Me.Count - 1
            With Me(i)
                If .Med_Key = medKy AndAlso .Med_No = strngNo Then
                    ' do not care about tracking record
                    For j = 0 To Me(i).Doses.Count - 1
                        With Me(i).Doses(j)
                            If .Dosage.Trim.Length > 0 Then
                                tempseq = .Seq_No
                                seqNo = tempseq
                                If seqNo > curMax Then
                                    curMax = seqNo
                                End If
                            End If
                        End With
                    Next
                End If
            End With
        Next
        Return curMax
    End Function
    ''' <summary>
    ''' Unlike the two-argument form, this counts blank dosages too, but only on records available
    ''' on asofDate.
    ''' </summary>
    Public Function GetCurrentSeq_No(medKy As Short, strngNo As Integer, asofDate As Date) As Short
        Dim seqNo, tempseq, curMax, i, j As Integer

        curMax = 0
        For i = 0 To Me.Count - 1
            With Me(i)
                If .Med_Key = medKy AndAlso .Med_No = strngNo AndAlso
                                                    .isAvailable(asofDate) Then
                    ' do not care about tracking record
                    For j = 0 To Me(i).Doses.Count - 1
                        tempseq = Me(i).Doses(j).Seq_No
                        seqNo = tempseq
                        If seqNo > curMax Then
                            curMax = seqNo
                        End If
                    Next
                End If
            End With
        Next
        Return curMax
    End Function
    ''' <summary>
    ''' The returned list is new, but it holds the same dose objects, so changes made through it
    ''' reach mDoses' items.
    ''' </summary>
    Public Shared Function GetDosesBySeqNo(ByVal mDoses As MedDoses, ByVal seqNo As Short) As MedDoses
        GetDosesBySeqNo = New MedDoses
        For i As Integer = 0 To mDoses.Count - 1
            If seqNo = mDoses(i).Seq_No Then
                GetDosesBySeqNo.Add(mDoses(i))
            End If
        Next
    End Function
    ''' <summary>
    ''' Dosage is compared case-insensitively, and Seq_No must also match.
    ''' </summary>
    Public Shared Function GetDosesBySeqNo(ByVal mDoses As MedDoses, ByVal dsg As String, ByVal seqNo As Short) As MedDoses
        GetDosesBySeqNo = New MedDoses
        For i As Integer = 0 To mDoses.Count - 1
            If String.Compare(dsg, mDoses(i).Dosage, StringComparison.InvariantCultureIgnoreCase) = 0 AndAlso
                seqNo = mDoses(i).Seq_No Then
                GetDosesBySeqNo.Add(mDoses(i))
            End If
        Next
    End Function
    Public Function GetHighestMed_No(medKy As Short) As Integer
        Return GetHighestMed_No(medKy, "")
    End Function
    ''' <summary>
    ''' A blank strength matches every record of the medication. The result is 0 when nothing
    ''' matches, so AddChangeRec starts numbering at 1.
    ''' </summary>
    Public Function GetHighestMed_No(medKy As Short, strngth As String) As Integer
        Dim i As Integer
        GetHighestMed_No = 0
        Dim ignoreStrng As Boolean = (strngth.Trim.Length = 0)
        For i = 0 To Me.Count - 1
            With Me(i)
                If .Med_Key = medKy Then
                    If ignoreStrng OrElse
                            String.Compare(strngth, .Strength, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        If .Med_No > GetHighestMed_No Then
                            GetHighestMed_No = .Med_No
                        End If
                    End If
                End If
            End With
        Next
    End Function
    ''' <summary>
    ''' Adds a placeholder medication with one "[New]" dose and one tracking row, all numbered 1.
    ''' Med_Key -1 makes RecordIsValid reject it until a real key is assigned.
    ''' </summary>
    Public Function InitializeAndAdd(studKey As Integer) As MedGeneral
        InitializeAndAdd = New MedGeneral
        With InitializeAndAdd
            .Student_Key = studKey
            .Med_Key = -1
            .Med_No = 1
            .IsNew = True
            Dim cur_med As MedGeneral = InitializeAndAdd
            cur_med.Doses.Add(New MedDose)
            cur_med.Tracking.Add(New MedTrack)
            With cur_med.Doses(0)
                .Student_Key = studKey
                .Med_Key = -1
                .Med_No = 1
                .DoseTime_No = 1
                .Seq_No = 1
                .Dose_No = .Calc_Dose_No
                .IsNew = True
                .Dosage = "[New]"
                .StartDate = Date.Today
            End With
            With cur_med.Tracking(0)
                .Student_Key = studKey
                .Med_Key = -1
                .Med_No = 1
                .Seq_No = 1
                .IsNew = True
                .Brought_Date = Date.Today
            End With
            Add(InitializeAndAdd)
        End With
    End Function
    Public Overrides Function RecordIsValid(ByRef rec As MedGeneral) As Boolean
        ' The key columns must be set: Student_Key positive, and Med_Key and Med_No not negative.
        RecordIsValid = (rec.Student_Key > 0 _
               AndAlso rec.Med_Key >= 0 _
               AndAlso rec.Med_No >= 0)
    End Function
    ''' <summary>
    ''' A record is treated as in use (IsNew False) once any dose has been administered or started
    ''' more than a month ago. Example: a dose started 40 days ago makes the record in use, while an
    ''' unadministered dose started three weeks ago stays new. Tracking rows then copy the record's
    ''' IsNew value. Errors are logged under code 235144.
    ''' </summary>
    Public Sub SetInUse()
        Dim stDate As Date

        Try
            If Me.Count = 0 Then Exit Sub

            For Each cur_med As MedGeneral In Me
                cur_med.IsNew = True
                For Each dose As MedDose In cur_med.Doses
                    If dose.hasBeenAdmined Then
                        dose.IsNew = False
                        cur_med.IsNew = False
                    Else
                        stDate = dose.StartDate
                        If stDate.AddMonths(1) < Date.Today Then
                            dose.IsNew = False
                            cur_med.IsNew = False
                        Else
                            ' don't really know if they that is the end of it?
                            dose.IsNew = True
                        End If
                    End If
                Next
                For Each trk As MedTrack In cur_med.Tracking
                    trk.IsNew = cur_med.IsNew
                Next
            Next
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm,
                                            235144, "Error retrieving Meds in Use data.",
                                            ex, "No remedy is available.", "Medications2:SetInUse")
            If rethrow Then Throw
        End Try

    End Sub
    Public Sub SubstituteMed(ByRef cur_med As MedGeneral, medDesig As String, makeCurrent As Boolean)
        Dim idx As Integer
        Dim medKy As Short
        Dim strngNo As Integer

        ' When the designation changes, the record holding the old strength is dropped, but only
        ' if it was never saved. The <> here is case-insensitive under Option Compare Text.
        If cur_med.Strength <> medDesig Then
            idx = Get_Index(cur_med.Med_Key, cur_med.Strength)
            If idx > -1 Then
                If Me(idx).IsNew Then Me.RemoveAt(idx)
            End If
        End If
        idx = Get_Index(cur_med.Med_Key, medDesig)
        ' cur_med is ByRef, so the caller now holds the record for the new designation, the one
        ' with the highest Med_No for that strength.
        cur_med = Me(idx)
        medKy = cur_med.Med_Key
        strngNo = cur_med.Med_No
        ' A record made current while unavailable gets an open dose and an open tracking row if it
        ' has none.
        If makeCurrent AndAlso Not cur_med.isAvailable() Then

            '  Require an active Dose item as well
            ' Activated by whether or not any of the doses are active
            Dim actv As Boolean = False
            For i As Integer = 0 To cur_med.Doses.Count - 1
                ' A dose counts as active when its end date is unset (stored as 1/1/1900) or today or
                ' later.
                If cur_med.Doses(i).EndDate < New Date(1900, 1, 3) _
                            OrElse cur_med.Doses(i).EndDate >= Date.Today Then
                    actv = True
                    Exit For
                End If
            Next
            If Not actv Then
                cur_med.Doses.Add(New MedDose)
                With cur_med.Doses(cur_med.Doses.Count - 1)
                    .Student_Key = cur_med.Student_Key
                    .Med_Key = medKy
                    .Med_No = strngNo
                    .Dosage = ""
                    ' The new blank dose takes the highest DoseTime_No and Seq_No already on this
                    ' Med_No.
                    .DoseTime_No = cur_med.Doses.GetHighestDT_No(strngNo)
                    .Seq_No = cur_med.Doses.GetHighestSeq_No(strngNo)
                    .Dose_No = .Calc_Dose_No
                    .StartDate = Date.Today
                End With
                cur_med.Modified("Dose") = True
            End If

            '  Requires an active Tracking item as well
            actv = False
            For i As Integer = 0 To cur_med.Tracking.Count - 1
                ' As with doses, a tracking row is active when its expiration is unset or today or
                ' later.
                If cur_med.Tracking(i).Expiration_Date < New Date(1900, 1, 3) _
                    OrElse cur_med.Tracking(i).Expiration_Date >= Date.Today Then
                    actv = True
                    Exit For
                End If
            Next
            If Not actv Then
                cur_med.Tracking.Add(New MedTrack)
                With cur_med.Tracking(cur_med.Tracking.Count - 1)
                    .Student_Key = cur_med.Student_Key
                    .Med_Key = medKy
                    .Med_No = strngNo
                    ' Numbered one past the highest tracking Seq_No for this Med_No.
                    .Seq_No = cur_med.Tracking.GetHighestSeq_No(strngNo) + 1
                    .Brought_Date = Date.Today
                End With
                cur_med.Modified("Track") = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' This table does nothing when the connection drops.
    ''' </summary>
    Public Overrides Sub WhenConnDropped(ByRef rec As MedGeneral)
    End Sub
End Class
