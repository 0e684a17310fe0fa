' Loads, inserts, replaces and deletes rows of table IHP_NicNocV4 for a student. Each IHP_NicNoc
' entry is keyed by student, IHP number, sequence and diagnosis, and holds Outcome objects that
' carry Indicator and Intervention lists, with activity numbers under each intervention.
' Get_NicNocs clears the list and rebuilds that tree from flat rows read in sorted order.
' DB_Update deletes the plan named by the first entry's keys and re-inserts every entry, in one
' transaction unless the connection is already held open. Immunization is a separate row class
' that fills itself from a data reader and builds its own SET/WHERE clause.
Option Compare Text

'''<summary>Table Get routines for NICs,NOCs attached to an IHP for database table 
'''IHP_NicNocV4
'''</summary>
Public Class IHP_NicNocs
    Inherits List(Of IHP_NicNoc)

    ''' <summary>
    ''' Backing flag for Modified. Nothing in this class sets it, so it changes only when callers
    ''' assign Modified.
    ''' </summary>
    Private changed As Boolean = False

    Public Sub New()
    End Sub

#Region "Database Access Routines"

    ''' <summary>
    ''' Builds a delete for the one plan named by the first entry's Student_Key, IHP_No and Seq_No,
    ''' so every entry is expected to share those keys. With an empty list it returns an empty
    ''' string, and DB_Update takes that as its signal to do nothing.
    ''' </summary>
    Public Function BuildDeleteStatement() As String
        Dim sql As New System.Text.StringBuilder
        If Me.Count <> 0 Then
            sql.Append("Delete From IHP_NicNocV4")
            sql.Append(" Where Student_Key = " & Me(0).Student_Key.ToString)
            sql.Append(" And IHP_No = " & Me(0).IHP_No.ToString)
            sql.Append(" And Seq_No = " & Me(0).Seq_No.ToString)
        End If
        Return sql.ToString

    End Function


    ''' <summary>
    ''' Because to_item is ByRef, the caller's variable is pointed at the object returned by
    ''' from_item.Copy. The object it referred to before is left as it was.
    ''' </summary>
    Public Shared Sub Copy(ByRef from_item As IHP_NicNoc, ByRef to_item As IHP_NicNoc)
        to_item = from_item.Copy
    End Sub

    ''' <summary>
    ''' Returns the number of table rows loaded.
    ''' </summary>
    ''' <returns>Integer - Number of table entries.</returns>
    Public Function Count() As Integer
        Count = MyBase.Count
    End Function

    ''' <summary>
    ''' This routine will add the records currently loaded to the database.
    ''' </summary>
    Public Sub DB_Add(dbtyp As Short)
        Dim in_trans As Boolean
        Dim x As Integer

        ' An empty list returns before any transaction is begun.
        If Me.Count = 0 Then Exit Sub

        SafeNativeMethods.Do_Events()
        Try
            ' Begin, Commit and Rollback are issued here only when KeepConnectionOpen is False.
            ' When it is True, transaction control is left to whoever opened the connection.
            in_trans = DB_Access.KeepConnectionOpen
            If Not in_trans Then DB_Access.Transaction("Begin")
            ' DB_AddRec skips entries that fail RecordIsValid and swallows duplicate-key failures,
            ' so only other errors can reach the Rollback below.
            For x = 0 To Me.Count - 1
                DB_AddRec(Me(x), dbtyp)
                SafeNativeMethods.Do_Events()
            Next

            If Not in_trans Then DB_Access.Transaction("Commit")
        Catch ex As Exception
            If Not in_trans Then DB_Access.Transaction("Rollback")
            ' HandleError decides whether the exception propagates. When it returns False, the
            ' error is absorbed after the rollback and the caller sees a normal return.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayAndThrow, 235001, _
                                                        "Error adding records to database.", ex, _
                                                        "No remedy is available.", "IHP_NicNocs:DB_Add")
            If rethrow Then Throw
        End Try
    End Sub


    Public Sub DB_AddRec(ByRef nn As IHP_NicNoc, dbtyp As Short)
        Dim sql, txt As String
        Dim rc As Integer = 0

        Try
            ' Entries that fail RecordIsValid are skipped without an error, and nothing is
            ' inserted for them.
            If Not RecordIsValid(nn) Then Exit Sub

            sql = "Insert into IHP_NicNocV4 Values ("
            ' dbtyp -1 stands for NA_Globals.DBType; any other type is used as given.
            If dbtyp = -1 Then dbtyp = NA_Globals.DBType
            txt = nn.Text
            ' nn.Text may hold several value lists separated by semicolons, and each non-empty
            ' segment becomes its own Insert wrapped as 'Insert into IHP_NicNocV4 Values (' +
            ' segment + ')'. A ';' is appended before Split, so a Text of 'A;B' yields 'A', 'B'
            ' and '', and the empty piece is skipped, giving two inserts.
            For Each txt In (txt & ";").Split(";"c)
                If txt.Length = 0 Then Continue For
                txt = sql & txt & ")"
                Try
                    Dim a As Long = 0
                    DB_Access.Run_SQL_Cmd(dbtyp, txt, rc, a, 0)
                    If DB_Access.ConnectionDropped Then
                    End If

                Catch ex As Exception
                    ' A duplicate-key failure, judged from the rc that Run_SQL_Cmd sets, counts as
                    ' already inserted. The handler's error state is cleared and the next segment
                    ' is tried.
                    If Is_DupKey_Err(rc) Then
                        DB_Access.Error_Hndlr.Clear()
                        Continue For
                    End If
                    Dim msg As String = "Error when attempting to insert IHP_NicNoc data into database."
                    If txt.Length = 0 Then
                        msg &= CRLF & "Possible SQL Injection attack."
                    End If

                    msg &= CRLF & "IHP_NicNoc data not Added!"

                    rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayAndThrow, 235002, _
                                                                msg, ex, _
                                                                "No remedy is available.", "IHP_NicNocs:DB_AddRec")
                    ' A rethrown exception leaves the inner Try and is caught by the outer Catch
                    ' below. It is therefore reported again under 235004 before it propagates.
                    If rethrow Then Throw ' moves to outer handler
                End Try
            Next

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayAndThrow, 235004, _
                                                        "Error adding record to database.", ex, _
                                                        "No remedy is available.", "IHP_NicNocs:DB_AddRec")
            If rethrow Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the records of the loaded plan from the database through the delete SQL statement.
    ''' </summary>
    ''' <param name="dbtyp">Code for which database is to be used.</param>
    Public Sub DB_Delete(dbtyp As Short)
        Dim sql As String
        Dim rc As Integer = 0
        Dim a As Long = 0

        Try
            ' Deletes the plan keyed by the first entry. dbtyp goes to Run_SQL_Cmd unchanged, with
            ' no -1 substitution here.
            sql = BuildDeleteStatement()
            DB_Access.Run_SQL_Cmd(dbtyp, sql, rc, a, 2)
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayAndThrow, 235159, _
                            "Error deleting records from database.", ex, _
                            "No remedy is available.", "IHP_NicNocV4:DB_Delete")
            If rethrow Then Throw
        End Try

    End Sub
    ''' <summary>
    ''' Deletes all records of a student from the database.
    ''' </summary>
    Public Sub DB_Delete(student_ky As Integer)
        ' Passing -1 for ihp_no and seq_no drops both filters, so every row for the student is
        ' deleted. dbtyp -1 reaches Run_SQL_Cmd as is.
        DB_Delete(student_ky, -1, -1, -1)
    End Sub
    ''' <summary>
    ''' Deletes the records of a student's IHP from the database.
    ''' </summary>
    Public Sub DB_Delete(student_ky As Integer, ihp_no As Short)
        DB_Delete(student_ky, ihp_no, -1, -1)
    End Sub
    ''' <summary>
    ''' Deletes the records of a student's IHP sequence from the database.
    ''' </summary>
    Public Sub DB_Delete(student_ky As Integer, ihp_no As Short, seq_no As Integer)
        DB_Delete(student_ky, ihp_no, seq_no, -1)
    End Sub
    ''' <summary>
    ''' Deletes the records of a student (optionally limited to an IHP and sequence) from the database.
    ''' </summary>
    ''' <param name="student_ky">Student key to be deleted</param>
    ''' <param name="ihp_no">IHP # to be deleted (optional)</param>
    ''' <param name="seq_no">IHP sequence number to be deleted (optional)</param>
    ''' <param name="dbtyp">Code for which database is to be used.</param>
    Public Sub DB_Delete(student_ky As Integer, ihp_no As Short, seq_no As Integer, dbtyp As Short)
        Dim sql As String
        Dim rc As Integer = 0
        Dim a As Long = 0
        'Delete from table must delete ALL records for key, ihp, seq of a plan prior to inserting the
        'updated records for the plan.
        sql = "Delete From IHP_NicNocV4"
        sql &= " Where Student_Key = " & student_ky.ToString
        ' The IHP filter applies only when ihp_no > 0, and the sequence filter only inside it, so
        ' seq_no is ignored when no IHP is given. Example: (12, 3, -1) gives 'Where Student_Key =
        ' 12 And IHP_No = 3', removing all sequences of IHP 3, while (12, 3, 0) limits the delete
        ' to Seq_No 0.
        If ihp_no > 0 Then
            sql &= " And IHP_No = " & ihp_no.ToString
            If seq_no > -1 Then
                sql &= " And Seq_No = " & seq_no.ToString
            End If
        End If

        Try
            DB_Access.Run_SQL_Cmd(dbtyp, sql, rc, a, 2)
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayAndThrow, 235159, _
                            "Error deleting records(1) from database.", ex, _
                            "No remedy is available.", "IHP_NicNocV4:DB_Delete")
            If rethrow Then Throw
        End Try

    End Sub

    ''' <summary>
    ''' This routine will update the records currently loaded.
    ''' </summary>
    Public Sub DB_Update(dbtyp As Short, Ky As Integer)
        Dim in_trans As Boolean
        Dim sql As String = ""
        Dim rc As Integer = 0
        Dim upd_db As Short = dbtyp
        Dim a As Long = 0

        ' When Ky >= 0, an empty list passes this check. BuildDeleteStatement then returns an
        ' empty string and the method exits at the length test below, so an empty list never
        ' touches the database.
        If Me.Count = 0 AndAlso Ky < 0 Then Exit Sub

        Try
            ' upd_db holds the resolved type used for the delete, while DB_Add receives the
            ' original dbtyp, which may still be -1.
            If dbtyp = -1 Then upd_db = NA_Globals.DBType
            ' The delete covers only the first entry's plan keys, and every entry is re-inserted
            ' afterwards. The whole plan is therefore replaced rather than updated row by row.
            sql = BuildDeleteStatement()

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayAndThrow, 235149, _
                                                        "Error preparing to update records in database.", ex, _
                                                        "No remedy is available.", "IHP_NicNocs:DB_Update")
            If rethrow Then Throw
        End Try

        If sql.Trim.Length = 0 Then
            Exit Sub
        Else
            in_trans = DB_Access.KeepConnectionOpen

            Try
                ' When this method opens the transaction, the delete and the inserts share it. A
                ' failed insert that DB_Add rethrows therefore rolls the delete back as well.
                If Not in_trans Then DB_Access.Transaction("Begin")
                DB_Access.Run_SQL_Cmd(upd_db, sql, rc, a, 0)
                SafeNativeMethods.Do_Events()
                ' dbtyp is passed on as given; DB_AddRec reads -1 as NA_Globals.DBType.
                DB_Add(dbtyp)

                If Not in_trans Then DB_Access.Transaction("Commit")
            Catch ex As Exception
                If Not in_trans Then DB_Access.Transaction("Rollback")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayAndThrow, 235005, _
                                                            "Error updating records in database.", ex, _
                                                            "No remedy is available.", "IHP_NicNocs:DB_Update")
                If rethrow Then Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Linear search for the first entry matching all three keys. Returns its index, or -1 when
    ''' nothing matches or the list is empty.
    ''' </summary>
    Public Function Get_Index(student_ky As Integer, num As Short, seq_no As Integer) As Integer
        Dim x As Integer
        Get_Index = -1
        For x = 0 To Me.Count - 1
            With Me(x)
                If .Student_Key = student_ky AndAlso _
                    .IHP_No = num AndAlso _
                    .Seq_No = seq_no Then
                    Return x
                End If
            End With
        Next
    End Function


    Public Function Get_NicNocs(student_ky As Integer) As Integer
        ' An IHP number of 0 means no IHP filter, and the sequence filter cannot apply without it,
        ' so all of the student's rows are loaded.
        Return Get_NicNocs(student_ky, 0, -1, -1)
    End Function

    Public Function Get_NicNocs(student_ky As Integer, num As Short) As Integer
        Return Get_NicNocs(student_ky, num, -1, -1)
    End Function

    ''' <summary>
    ''' Retrieves all of the diagnosis, outcomes, indicators, interventions, activities
    ''' data for a student's IHP.
    ''' </summary>
    ''' <param name="student_ky">An <B>Integer</B> containing the student key</param>
    ''' <param name="num">When greater than 0, only records of this IHP # are loaded.</param>
    ''' <param name="seq_no">When used, see if any record matches the  student, ihp #, seq # provided.</param>
    ''' <returns>An <B>Integer</B> providing the number of records loaded
    ''' (0 on error or when no records are loaded).</returns>
    ''' <remarks>The order by clause is present solely to force this subroutine to correctly read
    ''' in the diagnosis, outcome, intervention fields.</remarks>
    Public Function Get_NicNocs(student_ky As Integer, num As Short, seq_no As Integer) As Integer
        Return Get_NicNocs(student_ky, num, seq_no, -1)
    End Function

    ''' <summary>
    ''' Does the work for all overloads; the shorter forms forward -1 for the filters and database
    ''' type they omit.
    ''' </summary>
    Public Function Get_NicNocs(student_ky As Integer, ihp_no As Short, seq_no As Integer, dbtyp As Short) As Integer
        Dim sql As String
        Dim rows As Integer = 0

        If dbtyp = -1 Then dbtyp = NA_Globals.DBType

        ' Clearing first keeps results from mixing with a previously loaded plan. An error
        ' part-way through can still leave behind the entries read so far.
        Clear()

        sql = "Select Student_Key, IHP_No, Seq_No, Diagnosis_No, Outcome_No, iiFlag, Intervention_No, Activity_No"
        sql &= " From IHP_NicNocV4 (Nolock) Where "
        sql &= "Student_Key = " & student_ky.ToString
        If ihp_no > 0 Then
            sql &= " AND IHP_No = " & ihp_no.ToString
            If seq_no > -1 Then
                sql &= " AND Seq_No = " & seq_no.ToString
            End If
        End If

        ' The sort keeps rows of one entry together, and within it the rows of each outcome and
        ' intervention. The grouping below compares each row only with the one before it, so
        ' without this order the same entry or outcome would be created more than once.
        sql &= " Order By Student_Key, IHP_No, Seq_No, Diagnosis_No, Outcome_No, iiFlag, Intervention_No, Activity_No"

        Try
            Select Case dbtyp
                ' MSAccess and SQLServer both use the SqlClient reader. Any other type throws; the
                ' Catch below reports it and, unless it rethrows, the method returns 0.
                Case DBTypes.MSAccess, DBTypes.SQLServer

                    Using dr As SqlClient.SqlDataReader = DB_Access.Run_SQL_Select(dbtyp, sql)
                        Dim outcNo, i, a As Integer
                        Dim nItem As IHP_NicNoc

                        If dr.HasRows Then
                            ' rec, outc, indt and intv track the current entry, outcome, indicator
                            ' and intervention across rows. outc and intv start with number -1, so
                            ' the first real number always reads as a change.
                            Dim rec As New IHP_NicNoc
                            Dim outc As New Outcome
                            Dim indt As New Indicator
                            Dim intv As New Intervention
                            While dr.Read()
                                nItem = New IHP_NicNoc

                                nItem.Student_Key = CatchNullI(dr, 0)
                                nItem.IHP_No = CatchNullS(dr, 1)
                                nItem.Seq_No = CatchNullI(dr, 2)
                                nItem.Diagnosis_No = CatchNullI(dr, 3)

                                ' Rows without a positive diagnosis number are discarded entirely
                                ' and never start a new entry.
                                If nItem.Diagnosis_No < 1 Then Continue While

                                outcNo = CatchNullI(dr, 4)
                                ' A change in any of the four keys from the previous row starts a
                                ' new entry and resets the outcome, indicator and intervention
                                ' trackers.
                                If rec.Student_Key <> nItem.Student_Key OrElse _
                                rec.IHP_No <> nItem.IHP_No OrElse rec.Seq_No <> nItem.Seq_No OrElse rec.Diagnosis_No <> nItem.Diagnosis_No Then
                                    'this is a new IHP_NicNoc on break
                                    outc = New Outcome
                                    indt = New Indicator
                                    intv = New Intervention
                                    ' With an outcome number of 0, the fresh outcome is left
                                    ' unattached and the row adds nothing further.
                                    If outcNo > 0 Then nItem.Outcomes.Add(outc)
                                    rec = nItem
                                    Add(rec)
                                End If

                                If outcNo >= 1 Then
                                    ' A new Outcome is started only when the current one already
                                    ' has a number different from this row's. An outc still at -1
                                    ' simply takes this row's number.
                                    If outc.Outcome_No <> -1 AndAlso outc.Outcome_No <> outcNo Then
                                        'this is a new outcome record
                                        outc = New Outcome
                                        indt = New Indicator
                                        intv = New Intervention
                                        rec.Outcomes.Add(outc)
                                    End If
                                    ' The entry's first row may have had no outcome (0), so its
                                    ' fresh outcome is attached here, with its first number.
                                    If outc.Outcome_No = -1 AndAlso Not rec.Outcomes.Contains(outc) Then rec.Outcomes.Add(outc)
                                    outc.Outcome_No = outcNo
                                    ' iiFlag is stored on the entry, not per outcome, so each row
                                    ' overwrites it. It decides how columns 6 and 7 of this row
                                    ' are read: 0 means an indicator, and any other value means an
                                    ' intervention/activity pair.
                                    rec.iiFlag = CatchNullS(dr, 5)
                                    i = CatchNullI(dr, 6)
                                    If i >= 1 Then
                                        a = CatchNullI(dr, 7)
                                        ' Taken together, these two tests require an activity of
                                        ' at least 1 for an intervention row (iiFlag 1) and a
                                        ' value of at least 0 for an indicator row (iiFlag 0). Any
                                        ' other iiFlag passes both tests and is read as an
                                        ' intervention.
                                        If a >= 1 OrElse rec.iiFlag <> 1 Then
                                            If a >= 0 OrElse rec.iiFlag <> 0 Then
                                                If rec.iiFlag = 0 Then
                                                    'this is an indicator

                                                    indt = New Indicator
                                                    indt.Indicator_No = i
                                                    ' The indicator's column 7 packs three levels as
                                                    ' decimal digit pairs. For example, 30405 gives
                                                    ' CurrentLevel 3, MaintainLevel 4 and Increase2Level
                                                    ' 5.
                                                    indt.CurrentLevel = a \ 10000
                                                    indt.MaintainLevel = (a Mod 10000) \ 100
                                                    indt.Increase2Level = (a Mod 100)

                                                    ' Every indicator row adds a new Indicator, even
                                                    ' when its number repeats.
                                                    outc.Indicators.Add(indt)
                                                Else
                                                    'this is an intervention/activity
                                                    If intv.Intervention_No <> i Then
                                                        'change of intervention
                                                        intv = New Intervention
                                                        intv.Intervention_No = i
                                                        outc.Interventions.Add(intv)
                                                    End If
                                                    ' Consecutive rows with the same intervention number
                                                    ' add their activities to one Intervention. intv is
                                                    ' reset whenever a new outcome or entry starts, so
                                                    ' the same number under another outcome gets its own
                                                    ' object.
                                                    intv.Activities.Add(a)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End While

                            ' Returns the number of entries built, not the number of database rows
                            ' read, so skipped and merged rows are not counted.
                            rows = Count()
                        Else
                            rows = 0
                        End If
                        ' The reader and the connection are closed explicitly before the Using
                        ' block disposes the reader.
                        DB_Access.CloseDataReader(dr)
                        DB_Access.CloseConnection(False)
                    End Using
                Case Else
                    Throw New PlatformNotSupportedException("Invalid database type")
            End Select

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayAndThrow, 235009, _
                "Error loading records from database.", ex, _
                "No remedy is available.", "IHP_NicNocs.Get_NicNocs:Load_col")
            ' Logging happens only on the rethrow path. When the handler absorbs the error, 0 is
            ' returned even if some entries were already added.
            If rethrow Then
                logit.LogMulti("GenericDBTable.Load_col: Error(3) - " & ex.Message)
                Throw
            End If
            rows = 0
        End Try

        Return rows
    End Function
#End Region

#Region "Data Handling Routines"


#End Region
    Public Property Modified As Boolean
        Set(value As Boolean)
            changed = value
        End Set
        Get
            Return changed
        End Get
    End Property

    ''' <summary>
    ''' Seq_No 0 is accepted, but the student key, IHP number and diagnosis number must all be
    ''' positive. DB_AddRec relies on this to skip incomplete entries.
    ''' </summary>
    Public Function RecordIsValid(ByRef rec As IHP_NicNoc) As Boolean
        With rec
            Return .Student_Key > 0 AndAlso _
                .IHP_No > 0 AndAlso _
                .Seq_No > -1 AndAlso _
                .Diagnosis_No > 0
        End With
    End Function
    ''' <summary>
    ''' BuildDeleteStatement takes Seq_No from the first entry. Renumbering here before DB_Update or
    ''' DB_Delete(dbtyp) therefore changes which stored plan is replaced or deleted.
    ''' </summary>
    Public Sub SetSeq_No(ByVal newSeq_No As Integer)
        Dim x As Integer

        For x = 0 To Me.Count - 1
            Me(x).Seq_No = newSeq_No
        Next
    End Sub
End Class

''' <summary>
''' One outcome under an IHP_NicNoc entry. Outcome_No -1 marks an outcome not yet numbered, and
''' Get_NicNocs relies on that when grouping rows.
''' </summary>
Public Class Outcome
    Dim lclOutcome_No As Integer = -1
    Dim lclOutcome_Text As String = ""
    Dim lclIndicators As List(Of Indicator) = New List(Of Indicator)
    Dim lclInterventions As List(Of Intervention) = New List(Of Intervention)

    ''' <summary>
    ''' Builds new lists and copies each Indicator and Intervention through its own Copy, so edits
    ''' to the copy's lists do not reach the original.
    ''' </summary>
    Public Function Copy() As Outcome
        Dim o As New Outcome
        Dim x As Integer

        o.Outcome_No = Me.Outcome_No
        o.Outcome_Text = Me.Outcome_Text
        o.Indicators = New List(Of Indicator)
        For x = 0 To Me.Indicators.Count - 1
            o.Indicators.Add(Me.Indicators(x).Copy)
        Next
        o.Interventions = New List(Of Intervention)
        For x = 0 To Me.Interventions.Count - 1
            o.Interventions.Add(Me.Interventions(x).Copy)
        Next

        Return o
    End Function

    Public Property Outcome_No As Integer
        Get
            Return lclOutcome_No
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclOutcome_No = -1
            Else
                lclOutcome_No = value
            End If
        End Set
    End Property
    Public Property Outcome_Text As String
        Get
            Return lclOutcome_Text
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclOutcome_Text = ""
            Else
                ' Text longer than 64 characters is truncated, not rejected.
                If value.Length > 64 Then value = value.Substring(0, 64)
                lclOutcome_Text = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the given list reference itself, so the caller and this outcome then share
    ''' one list.
    ''' </summary>
    Public Property Indicators As List(Of Indicator)
        Get
            Return lclIndicators
        End Get
        Set(value As List(Of Indicator))
            lclIndicators = value
        End Set
    End Property
    Public Property Interventions As List(Of Intervention)
        Get
            Return lclInterventions
        End Get
        Set(value As List(Of Intervention))
            lclInterventions = value
        End Set
    End Property

End Class

''' <summary>
''' Intervention_No -1 marks a fresh object. Get_NicNocs compares against it to decide when
''' consecutive rows start a new intervention.
''' </summary>
Public Class Intervention
    Dim lclIntervention_No As Integer = -1
    Dim lclIntervention_Text As String = ""
    Dim lclActivities As List(Of Integer) = New List(Of Integer)

    ''' <summary>
    ''' Activities are plain integers, so copying the values gives an independent list.
    ''' </summary>
    Public Function Copy() As Intervention
        Dim o As New Intervention
        Dim x As Integer

        o.Intervention_No = Me.Intervention_No
        o.Intervention_Text = Me.Intervention_Text
        o.Activities = New List(Of Integer)
        For x = 0 To Me.Activities.Count - 1
            o.Activities.Add(Me.Activities(x))
        Next

        Return o
    End Function

    Public Property Intervention_No As Integer
        Get
            Return lclIntervention_No
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclIntervention_No = -1
            Else
                lclIntervention_No = value
            End If
        End Set
    End Property
    Public Property Intervention_Text As String
        Get
            Return lclIntervention_Text
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclIntervention_Text = ""
            Else
                If value.Length > 64 Then value = value.Substring(0, 64)
                lclIntervention_Text = value
            End If
        End Set
    End Property
    Public Property Activities As List(Of Integer)
        Get
            Return lclActivities
        End Get
        Set(value As List(Of Integer))
            lclActivities = value
        End Set
    End Property

End Class

''' <summary>
''' The three level properties default to 0 and store any negative value as 0. Get_NicNocs fills
''' them by splitting one packed number.
''' </summary>
Public Class Indicator
    Dim lclIndicator_No As Integer = -1
    Dim lclIndicator_Text As String = ""
    Dim lclCurrentLevel As Integer = 0
    Dim lclMaintainLevel As Integer = 0
    Dim lclIncrease2Level As Integer = 0

    Public Function Copy() As Indicator
        Dim o As New Indicator

        o.Indicator_No = Me.Indicator_No
        o.Indicator_Text = Me.Indicator_Text
        o.CurrentLevel = Me.CurrentLevel
        o.MaintainLevel = Me.MaintainLevel
        o.Increase2Level = Me.Increase2Level

        Return o
    End Function

    Public Property CurrentLevel As Integer
        Get
            Return lclCurrentLevel
        End Get
        Set(value As Integer)
            If IsDBNull(value) OrElse value < 0 Then
                lclCurrentLevel = 0
            Else
                lclCurrentLevel = value
            End If
        End Set
    End Property

    Public Property Increase2Level As Integer
        Get
            Return lclIncrease2Level
        End Get
        Set(value As Integer)
            If IsDBNull(value) OrElse value < 0 Then
                lclIncrease2Level = 0
            Else
                lclIncrease2Level = value
            End If
        End Set
    End Property

    Public Property Indicator_No As Integer
        Get
            Return lclIndicator_No
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclIndicator_No = -1
            Else
                lclIndicator_No = value
            End If
        End Set
    End Property
    Public Property Indicator_Text As String
        Get
            Return lclIndicator_Text
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclIndicator_Text = ""
            Else
                ' Indicator text allows 180 characters, more than the 64 allowed for outcomes and
                ' interventions. Any excess is cut off.
                If value.Length > 180 Then value = value.Substring(0, 180)
                lclIndicator_Text = value
            End If
        End Set
    End Property

    Public Property MaintainLevel As Integer
        Get
            Return lclMaintainLevel
        End Get
        Set(value As Integer)
            If IsDBNull(value) OrElse value < 0 Then
                lclMaintainLevel = 0
            Else
                lclMaintainLevel = value
            End If
        End Set
    End Property

End Class

''' <summary>
''' Typed list of Indicator whose Copy duplicates each element through Indicator.Copy.
''' </summary>
Public Class Indicators
    Inherits List(Of Indicator)

    Public Sub New()
    End Sub

    Public Function Copy() As Indicators
        Dim ix As New Indicators
        For Each indi As Indicator In Me
            ix.Add(indi.Copy)
        Next

        Return ix
    End Function

    ''' <summary>
    ''' Returns the number of table rows loaded.
    ''' </summary>
    ''' <returns>Integer - Number of table entries.</returns>
    Public Function Count() As Integer
        Count = MyBase.Count
    End Function

End Class


''' <summary>
''' Table class for the Immunization table.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Immunization
    Implements IdbTable

    ''' <summary>
    ''' Unset keys are -1 and unset dates are 1 Jan 1900. FillSQL resets a record to exactly these
    ''' values when it judges a row empty.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclImmuniz_Code As Short = -1
    Private lclTreatment_No As Short = -1
    Private lclExemption As String = ""
    Private lclImmunized_On As Date = #1/1/1900#
    Private lclDeferral_Date As Date = #1/1/1900#
    Private lclExemption_Date As Date = #1/1/1900#
    Private lclImm_Result As String = ""

    Public Property Deferral_Date() As DateTime
        Get
            Return lclDeferral_Date
        End Get
        Set(value As DateTime)
            If IsDBNull(value) Then
                lclDeferral_Date = #1/1/1900#
            Else
                lclDeferral_Date = value
            End If
        End Set
    End Property

    Public Property Exemption() As String
        Get
            Return lclExemption
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclExemption = ""
            Else
                ' Trimming happens before the 16-character cut, so surrounding spaces do not use
                ' up the limit.
                value = value.Trim
                If value.Length > 16 Then value = value.Substring(0, 16)
                lclExemption = value
            End If
        End Set
    End Property

    Public Property Exemption_Date() As DateTime
        Get
            Return lclExemption_Date
        End Get
        Set(value As DateTime)
            If IsDBNull(value) Then
                lclExemption_Date = #1/1/1900#
            Else
                lclExemption_Date = value
            End If
        End Set
    End Property

    Public Property Imm_Result() As String
        Get
            Return lclImm_Result
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclImm_Result = ""
            Else
                value = value.Trim
                If value.Length > 16 Then value = value.Substring(0, 16)
                lclImm_Result = value
            End If
        End Set
    End Property

    Public Property Immuniz_Code() As Short
        Get
            Return lclImmuniz_Code
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclImmuniz_Code = -1
            Else
                lclImmuniz_Code = value
            End If
        End Set
    End Property

    Public Property Immunized_On() As DateTime
        Get
            Return lclImmunized_On
        End Get
        Set(value As DateTime)
            If IsDBNull(value) Then
                lclImmunized_On = #1/1/1900#
            Else
                lclImmunized_On = value
            End If
        End Set
    End Property

    Public Property Student_Key() As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Get serializes the eight columns in table order through Prep_Fld, separating them with ', '
    ''' when delim is a comma. Set expects the same order and changes nothing unless the split
    ''' yields exactly eight pieces.
    ''' </summary>
    Public Property [Text](delim As String) As String
        Get
            Dim sql As New System.Text.StringBuilder
            Dim col_delim As String

            If delim = "," Then
                col_delim = delim & " "
            Else
                col_delim = delim
            End If

            sql.Append(Prep_Fld(Me.Student_Key))
            sql.Append(col_delim & Prep_Fld(Me.Immuniz_Code))
            sql.Append(col_delim & Prep_Fld(Me.Treatment_No))
            sql.Append(col_delim & Prep_Fld(Me.Exemption))
            sql.Append(col_delim & Prep_Fld(Me.Immunized_On))
            sql.Append(col_delim & Prep_Fld(Me.Deferral_Date))
            sql.Append(col_delim & Prep_Fld(Me.Exemption_Date))
            sql.Append(col_delim & Prep_Fld(Me.Imm_Result))

            Return sql.ToString
        End Get
        Set(Value As String)
            ' Convert.ToChar requires a one-character string, so delim must be a single character
            ' for Set.
            Dim sValue() As String = Value.Split(Convert.ToChar(delim))

            If sValue.GetUpperBound(0) = 7 Then
                Me.Student_Key = UnPrep_FldI(sValue(0))
                Me.Immuniz_Code = UnPrep_FldS(sValue(1))
                Me.Treatment_No = UnPrep_FldS(sValue(2))

                Me.Exemption = UnPrep_FldC(sValue(3))

                Me.Immunized_On = UnPrep_FldD(sValue(4))
                Me.Deferral_Date = UnPrep_FldD(sValue(5))
                Me.Exemption_Date = UnPrep_FldD(sValue(6))
                Me.Imm_Result = UnPrep_FldC(sValue(7))
            End If
        End Set
    End Property

    Public Property Treatment_No() As Short
        Get
            Return lclTreatment_No
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclTreatment_No = -1
            Else
                lclTreatment_No = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns only the SET and WHERE clauses, so the caller must supply the Update keyword and
    ''' table name. The three key columns identify the row and are never updated.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sql As New System.Text.StringBuilder

        sql.Append(" SET Exemption = " & Prep_Fld(Me.Exemption))
        sql.Append(", Immunized_On = " & Prep_Fld(Me.Immunized_On))
        sql.Append(", Deferral_Date = " & Prep_Fld(Me.Deferral_Date))
        sql.Append(", Exemption_Date = " & Prep_Fld(Me.Exemption_Date))
        sql.Append(", Imm_Result = " & Prep_Fld(Me.Imm_Result))

        sql.Append(" WHERE Student_Key = " & Prep_Fld(Me.Student_Key))
        sql.Append(" AND Immuniz_Code = " & Prep_Fld(Me.Immuniz_Code))
        sql.Append(" AND Treatment_No = " & Prep_Fld(Me.Treatment_No))

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Columns are read by position 0 to 7, so the select list must follow the same column order as
    ''' Text.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL

        Student_Key = CatchNullI(dr, 0)
        Immuniz_Code = CatchNullS(dr, 1)
        Treatment_No = CatchNullS(dr, 2)

        Exemption = CatchNullC(dr, 3)

        Immunized_On = CatchNullD(dr, 4)
        Deferral_Date = CatchNullD(dr, 5)
        Exemption_Date = CatchNullD(dr, 6)
        Imm_Result = CatchNullC(dr, 7)

        ' A row with no exemption whose Immunized_On and Deferral_Date are both before 1950 is
        ' treated as empty. Every field returns to its default, including Student_Key -1, and
        ' Exemption_Date plays no part in this test.
        If Me.Exemption.Length = 0 AndAlso Me.Immunized_On < #1/1/1950# AndAlso _
            Me.Deferral_Date < #1/1/1950# Then
            Me.Student_Key = -1
            Me.Immuniz_Code = -1
            Me.Treatment_No = -1

            Me.Exemption = ""
            Me.Immunized_On = #1/1/1900#
            Me.Deferral_Date = #1/1/1900#
            Me.Exemption_Date = #1/1/1900#
            Me.Imm_Result = ""
        End If

    End Sub

    ''' <summary>
    ''' Does nothing; it exists to satisfy IdbTable.
    ''' </summary>
    Public Sub GetSubData(dbTyp As Short) Implements IdbTable.GetSubData

    End Sub

End Class
