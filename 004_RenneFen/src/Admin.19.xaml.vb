' Copies a fixed series of tables from a source database to a destination database, one section
' per table, and shows progress on a window label. The order matters: the combined medications
' list is merged first, then schools, teachers and students, then the tables keyed by student, and
' last the lists and users. Each section points the shared NA_Globals.ConnectionStringMain at the
' source before it loads a collection. It then points it, and NA_Globals.DBType, at the
' destination before it writes that collection, and the Finally block restores both. Large tables
' are read in batches using keyset paging: the last row's key is rebuilt in VB as a zero-padded
' string joined with '~', and that string is the lower bound for the next query. A batch with no
' rows, or a last key that repeats, ends the section. Option Compare Text makes that repeat check,
' and every other string comparison here, ignore case.
Option Compare Text

Imports System.Windows
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Windows.Threading

Partial Public Class Admin
    Inherits Window

#Region "Data Copy"
    ''' <summary>
    ''' from_connstr is read and to_connstr is written. lcl2net picks which side is Access and which
    ''' is SQL Server. The result is True only when every section finishes. A failed load stops at
    ''' once with a message and returns False. Sections already written are not undone by anything
    ''' in this method.
    ''' </summary>
    Private Function Copy_DB(from_connstr As String, to_connstr As String,
                             lcl2net As Boolean) As Boolean
        Dim reply As String
        ' Holds the connection string in use on entry, so the Finally block can put it back
        ' however the method exits.
        Dim cur_connstr = NA_Globals.ConnectionStringMain
        Dim inx As Integer
        Dim rc As Integer
        ' Row count per batch for the visit tables, which are paged in larger batches than the
        ' other tables (100 to 250 rows).
        Dim topx = 800
        ' key1 holds the composite key of the last row written. last_key1 holds the one from the
        ' batch before. The start value "*" can never equal a built key, so the first batch never
        ' ends the loop early.
        Dim key1 = " ", last_key1 = "*"
        ' lcl2 is passed to every source load and net2 is set as DBType before every destination
        ' write.
        Dim lcl2 As Short, net2 As Short
        ' Saved so the Finally block can restore the global database type, which every write step
        ' below changes.
        Dim save_type = NA_Globals.DBType

        ' Example: lcl2net = True reads from Access (lcl2) and writes to SQL Server (net2); False
        ' swaps the two.
        If lcl2net Then
            lcl2 = DBTypes.MSAccess
            net2 = DBTypes.SQLServer
        Else
            lcl2 = DBTypes.SQLServer
            net2 = DBTypes.MSAccess
        End If
        Try
            ' Wait cursor for the whole copy; the Finally block always sets it back to Arrow.
            Cursor = Cursors.Wait
            '
            '----------------------------------------------------------------------------------------------------
            ' Meds Lists...
            '----------------------------------------------------------------------------------------------------
            '
            Dim tableX1 = New MedsList
            lbl_DB_Loc.Content = "Synchronizing medications lists"

            '--> MUST do Combined Meds List FIRST, since other tables are relational to it
            NA_Globals.ConnectionStringMain = to_connstr
            ' The destination's list is loaded first, using the destination type net2 passed as an
            ' argument. Its return value, kept in inx, marks where the rows already in the
            ' destination end.
            inx = tableX1.Load_col("Med_Key > 0 Order By Med_Key", net2)
            ' Switching to the source before the merge lets Generic.MedsListMerge work against the
            ' source side with the loaded destination list.
            NA_Globals.ConnectionStringMain = from_connstr
            NA_Globals.DBType = lcl2
            Generic.MedsListMerge(tableX1)
            ' Only items from position inx to the end are written. Example: inx = 40 and the merge
            ' leaves 43 items, so items 40, 41 and 42 are added. If nothing was appended, the
            ' write step is skipped.
            If inx < tableX1.Count Then
                NA_Globals.ConnectionStringMain = to_connstr
                NA_Globals.DBType = net2
                For i1 = inx To tableX1.Count - 1
                    Try
                        ' Records are added one at a time. The first failure shows a message and
                        ' returns False, and any records already added stay in the destination.
                        tableX1.DB_AddRec(tableX1(i1))
                    Catch ex As Exception
                        reply = "A problem was encountered when adding records to the table 'MedsList'. Error=" & ex.Message
                        ShowMsg(reply, "Error updating Meds List data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    End Try
                Next i1
            End If

            tableX1 = Nothing
            '
            '----------------------------------------------------------------------------------------------------
            ' Schools...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX2 = New Schools
                lbl_DB_Loc.Content = "Uploading School data"
                SafeNativeMethods.Do_Events()
                NA_Globals.ConnectionStringMain = from_connstr
                ' Schools are copied in one query with no paging. School_No 999 is left out here,
                ' and also for Lists and Users.
                rc = tableX2.Load_col("Select * From Schools (Nolock) Where School_No <> 999", lcl2)
                ' Unlike the paged tables, where a return of 0 only ends the loop, an empty
                ' Schools result counts as a failure and stops the copy.
                If rc < 1 Then
                    reply = "A problem was encountered when copying the table 'Schools'. rc=" & rc.ToString
                    ShowMsg(reply, "Error loading School data")
                    If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                    Return False
                Else
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    ' Writes the whole loaded collection in one call, after the connection and
                    ' type have been switched to the destination.
                    tableX2.DB_Add()
                End If
                tableX2 = Nothing
            Catch ex As Exception
                ' With ErrActions.Abort the handler decides. If it does not ask for a rethrow, the
                ' copy stops here and returns False, as every table step does.
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235254,
                    "Error loading Schools table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Teachers...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                ' Teachers are paged on their integer key alone, so no padded text key is needed
                ' for this table.
                Dim lastKey As Integer
                Dim tableX3 = New Teachers
                lbl_DB_Loc.Content = "Uploading Teacher data"

                lastKey = 0
                Do
                    ' Each query asks for the next 100 rows above lastKey in key order. Only
                    ' teachers whose School_No exists in the source Schools table are included.
                    reply = "Select Top 100 * From Teachers (Nolock)"
                    reply &= " Where School_No IN(Select School_No from Schools)"
                    reply &= " And Teacher_Key > " & lastKey.ToString
                    reply &= " Order By Teacher_Key"
                    NA_Globals.ConnectionStringMain = from_connstr
                    ' Clearing first means the collection holds only this batch, so Count - 1
                    ' below is this batch's last row.
                    tableX3.Clear()
                    SafeNativeMethods.Do_Events()
                    rc = tableX3.Load_col(reply, lcl2)
                    ' A negative return is an error and stops the copy. A zero return means the
                    ' last batch has been read.
                    If rc < 0 Then
                        reply = "A problem was encountered when copying the table 'Teachers'. rc=" & rc.ToString
                        ShowMsg(reply, "Error loading Teacher data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf rc = 0 Then
                        Exit Do
                    End If
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX3.DB_Add()
                    ' Example: if the batch ends at Teacher_Key 5321, the next query asks for
                    ' Teacher_Key > 5321.
                    lastKey = tableX3(tableX3.Count - 1).Teacher_Key
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ' The exception text is shown to the user before the handler runs, so a message
                ' appears even if the handler rethrows.
                ShowMsg(ex.Message, "Teachers table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235255,
                    "Error loading Teacher table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Students...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim lastKey As Integer
                Dim tableX4 = New Students
                lbl_DB_Loc.Content = "Uploading Student data"

                lastKey = 0
                ' Reused here as a running total of rows read, only for the progress label.
                rc = 0
                Do
                    reply = "Select Top 100 * From Students (Nolock)"
                    reply &= " Where Student_Key > " & lastKey.ToString
                    reply &= " Order By Student_Key"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX4.Clear()
                    SafeNativeMethods.Do_Events()
                    ' The student load is called with an extra Boolean, False, ahead of the
                    ' database type.
                    inx = tableX4.Load_col(reply, False, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Students'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Students data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    ' The format adds group separators and always shows at least one digit; for
                    ' example, 12345 shows as "12,345".
                    lbl_DB_Loc.Content = "Uploading Students (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX4.DB_Add()
                    ' Same integer paging as Teachers, but across all students with no school
                    ' filter.
                    lastKey = tableX4(tableX4.Count - 1).Student_Key
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Students table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235256,
                    "Error loading Students table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Contact Keys...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New ContLinks
                lbl_DB_Loc.Content = "Uploading Contact data"
                ' The shared key variables are reset so this section starts from the lowest key
                ' and not where the previous section stopped.
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' The Where clause joins four columns into one text key and keeps only rows
                    ' above key1, so the text order must match the Order By columns.
                    reply = "Select Top 100 Contact_Keys.*"
                    reply &= " From Students (Nolock) Left Join Contact_Keys (Nolock)"
                    reply &= " On Contact_Keys.Source_Key = Students.Student_Key"
                    ' Zero padding makes text order follow numeric order; without padding, "10"
                    ' would sort before "9". Right(zeros + value, n) keeps exactly n characters.
                    reply &= " Where Right('00000000' + Cast(Source_Key as varchar(8)),9) +"
                    reply &= " '~' + Source_Type + '~' + Contact_Type + '~' +"
                    ' Doubling each apostrophe keeps text values such as Source_Type inside the
                    ' SQL string literal when they contain one.
                    reply &= " Right('0000000' + Cast(Contact_Key as varchar(8)),8) > '" & key1.Replace("'", "''")
                    reply &= "' Order By Source_Key, Source_Type, Contact_Type, Contact_Key"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    ' Contact keys are loaded with True as the extra Boolean argument, where
                    ' Students and Visit_Log pass False.
                    inx = tableX5.Load_col(reply, True, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Contact_Keys'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Contact data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Contact Keys (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    ' The last row of the batch supplies the key that the next query must start
                    ' above.
                    Dim item = tableX5(tableX5.Count - 1)
                    ' This must use the same padding and '~' separators as the Where clause, or
                    ' the next batch starts at the wrong place. Example: Source_Key 1234,
                    ' Source_Type "A", Contact_Type "B" and Contact_Key 56 give
                    ' "000001234~A~B~00000056".
                    key1 = item.Source_Key.ToString("000000000") & "~" & item.Source_Type & "~" &
                           item.Contact_Type & "~" & item.Contact_Key.ToString("00000000")
                    item = Nothing
                    ' Because of Option Compare Text, this equality test ignores case, so keys
                    ' that differ only in letter case count as the same.
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Contact_Keys table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235261,
                    "Error loading Contact_Keys table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Immunizations...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                ' A new collection type under the same local name; each section's Try block gives
                ' it its own scope.
                Dim tableX5 = New Immunizations
                lbl_DB_Loc.Content = "Uploading Immunizations"
                key1 = " "
                last_key1 = "*"

                rc = 0
                Do
                    ' Immunizations are read 150 rows per batch and ordered by student, code and
                    ' treatment number.
                    reply = "Select Top 150 Immunizations.*"
                    reply &= " From Students (Nolock) Left Join Immunizations (Nolock)"
                    reply &= " On Immunizations.Student_Key = Students.Student_Key"
                    ' Example: Student_Key 1234, Immuniz_Code 7 and Treatment_No 3 give
                    ' "000001234~0007~03" here and in key1 below.
                    reply &= " Where Right('00000000' + Cast(Immunizations.Student_Key as varchar(8)),9) +"
                    reply &= " '~' + Right('0000' + Cast(Immuniz_Code as varchar(4)),4) +"
                    reply &= " '~' + Right('00' + Cast(Treatment_No as varchar(2)),2) > '" & key1.Replace("'", "''")
                    reply &= "' Order By Immunizations.Student_Key, Immuniz_Code, Treatment_No"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Immunizations'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Immunization data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Immunizations (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' The formats "000000000", "0000" and "00" match the widths 9, 4 and 2 used in
                    ' the Where clause.
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Immuniz_Code.ToString("0000")
                    key1 &= "~" & item.Treatment_No.ToString("00")
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Immunizations table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235262,
                    "Error loading Immunizations table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Immunization Notices...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                ' Notices are paged 250 rows at a time. rc here takes each batch's load result
                ' rather than a running total, so the label shows no count.
                Dim tableX5 = New ImmuNots
                lbl_DB_Loc.Content = "Uploading Immunization Notices"
                key1 = " "
                last_key1 = "*"
                Do
                    reply = "Select Top 250 ImmunNotice.*"
                    reply &= " From Students (Nolock) Left Join ImmunNotice (Nolock)"
                    reply &= " On ImmunNotice.Student_Key = Students.Student_Key"
                    ' The key for notices has only two parts: the padded student key and
                    ' Notice_No.
                    reply &= " Where Right('00000000' + Cast(ImmunNotice.Student_Key as varchar(8)),9) +"
                    ' Notice_No is padded to 2 digits both here and in key1 below; the two must stay
                    ' identical.
                    reply &= " '~' + Right('0' + Cast(Notice_No as varchar(2)),2) > '" & key1.Replace("'", "''")
                    reply &= "' Order By ImmunNotice.Student_Key, Notice_No"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    rc = tableX5.Load_col(reply, lcl2)
                    If rc < 0 Then
                        reply = "A problem was encountered when copying the table 'ImmunNotice'. rc=" & rc.ToString
                        ShowMsg(reply, "Error loading Immunization Notice data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf rc = 0 Then
                        Exit Do
                    End If
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 42 and Notice_No 5 give "000000042~05", the same text
                    ' the Where clause builds for that row.
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Notice_No.ToString("00")
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Immun. Notices table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235263,
                    "Error loading Immun Notices table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' MedGenerals...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New MedGenerals
                lbl_DB_Loc.Content = "Uploading MedGeneral data"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' 250 rows per batch. The key is student, Med_Key and Med_No, in the same
                    ' order as the Order By.
                    reply = "Select Top 250 MedGeneral.*"
                    reply &= " From Students (Nolock) Left Join MedGeneral (Nolock)"
                    reply &= " On MedGeneral.Student_Key = Students.Student_Key"
                    reply &= " Where Right('00000000' + Cast(MedGeneral.Student_Key as varchar(8)),9) +"
                    ' Med_Key and Med_No are zero-padded both here and in key1; any change to one
                    ' side must be made to the other.
                    reply &= " '~' + Right('00' + Cast(Med_Key as varchar(3)),3) +"
                    reply &= " '~' + Right('0' + Cast(Med_No as varchar(2)),2) > '" & key1.Replace("'", "''")
                    reply &= "' Order By MedGeneral.Student_Key, Med_Key, Med_No"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'MedGeneral'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading MedGeneral data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading MedGeneral (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 1234, Med_Key 12 and Med_No 1 give "000001234~012~01".
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Med_Key.ToString("000")
                    key1 &= "~" & item.Med_No.ToString("00")
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "MedGeneral table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235265,
                    "Error loading MedGeneral table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Procedures...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New Procedures
                lbl_DB_Loc.Content = "Uploading Procedures data"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' Procedures use the same three-part layout as MedGeneral: a 9-digit student
                    ' key, a 3-digit Proc_No and a 2-digit Seq_No.
                    reply = "Select Top 250 Procedures.*"
                    reply &= " From Students (Nolock) Left Join Procedures (Nolock)"
                    reply &= " On Procedures.Student_Key = Students.Student_Key"
                    reply &= " Where Right('00000000' + Cast(Procedures.Student_Key as varchar(8)),9) +"
                    reply &= " '~' + Right('00' + Cast(Proc_No as varchar(3)),3) +"
                    reply &= " '~' + Right('0' + Cast(Seq_No as varchar(2)),2) > '" & key1.Replace("'", "''")
                    reply &= "' Order By Procedures.Student_Key, Proc_No, Seq_No"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Procedures'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Procedures data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Procedures (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 1234, Proc_No 7 and Seq_No 2 give "000001234~007~02".
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Proc_No.ToString("000")
                    key1 &= "~" & item.Seq_No.ToString("00")
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Procedures table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235265,
                    "Error loading Procedures table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' IHPs...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New IHPs
                lbl_DB_Loc.Content = "Uploading IHPs data"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' IHPs use the same widths as Procedures, with IHP_No in place of Proc_No.
                    reply = "Select Top 250 IHPs.*"
                    reply &= " From Students (Nolock) Left Join IHPs (Nolock)"
                    reply &= " On IHPs.Student_Key = Students.Student_Key"
                    reply &= " Where Right('00000000' + Cast(IHPs.Student_Key as varchar(8)),9) +"
                    reply &= " '~' + Right('00' + Cast(IHP_No as varchar(3)),3) +"
                    reply &= " '~' + Right('0' + Cast(Seq_No as varchar(2)),2) > '" & key1.Replace("'", "''")
                    reply &= "' Order By IHPs.Student_Key, IHP_No, Seq_No"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'IHPs'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading IHPs data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading IHPs (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 1234, IHP_No 3 and Seq_No 1 give "000001234~003~01".
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.IHP_No.ToString("000")
                    key1 &= "~" & item.Seq_No.ToString("00")
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "IHPs table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235265,
                    "Error loading IHPs table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Screenings...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New Screenings
                lbl_DB_Loc.Content = "Uploading Screenings data"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' Screenings are read 150 rows per batch, and their key mixes text and date
                    ' parts.
                    reply = "Select Top 150 Screenings.*"
                    reply &= " From Students (Nolock) Left Join Screenings (Nolock)"
                    reply &= " On Screenings.Student_Key = Students.Student_Key"
                    reply &= " Where Right('00000000' + Cast(Screenings.Student_Key as varchar(8)),9) +"
                    ' Convert style 112 writes the date as eight digits, year then month then day.
                    ' That matches the "yyyyMMdd" format below, so dates sort by text in date
                    ' order. Screening_Type and Screening_Measure are used as they are, without
                    ' padding.
                    reply &= " '~' + Screening_Type + '~' + Convert(varchar, Screening_Date, 112) +"
                    reply &= " '~' + Screening_Measure > '" & key1.Replace("'", "''")
                    reply &= "' Order By Screenings.Student_Key, Screening_Type, Screening_Date, Screening_Measure"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Screenings'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Screening data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Screenings (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' The key text must be joined in the same part order as the Where clause:
                    ' student, type, date, then measure.
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Screening_Type & "~"
                    key1 &= item.Screening_Date.ToString("yyyyMMdd") & "~" & item.Screening_Measure
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Screenings table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235266,
                    "Error loading Screenings table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Visit Logs...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New Visit_Logs
                lbl_DB_Loc.Content = "Uploading Visit records"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' Visit_Log is read directly, without the join to Students used for the other
                    ' child tables, topx rows per batch.
                    reply = "Select Top " & topx.ToString & " * From Visit_Log (Nolock)"
                    reply &= " Where Right('00000000' + Cast(Visit_Log.Student_Key as varchar(8)),9) +"
                    ' Visit_No is padded to 4 digits and Revision_No to 2 for this table.
                    reply &= " '~' + Right('000' + Cast(Visit_No as varchar(4)),4) +"
                    reply &= " '~' + Right('0' + Cast(Revision_No as varchar(2)),2) > '" & key1.Replace("'", "''")
                    reply &= "' Order By Visit_Log.Student_Key, Visit_No, Revision_No"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    ' Called with False as the extra Boolean argument, like the Students load.
                    inx = tableX5.Load_col(reply, False, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Visit_Log'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Visits data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Visits (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 1234, Visit_No 17 and Revision_No 2 give
                    ' "000001234~0017~02".
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Visit_No.ToString("0000")
                    key1 &= "~" & item.Revision_No.ToString("00")
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Visit Logs table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235267,
                    "Error loading Visit Logs table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Visit Meds...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New Visit_Meds
                lbl_DB_Loc.Content = "Uploading Visit Medications"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' Visit medications use a five-part key: student, visit, revision, Med_Key and
                    ' Med_No.
                    reply = "Select Top " & topx.ToString & " Visit_Meds.*"
                    reply &= " From Students (Nolock) Left Join Visit_Meds (Nolock)"
                    reply &= " On Visit_Meds.Student_Key = Students.Student_Key"
                    reply &= " Where Right('00000000' + Cast(Visit_Meds.Student_Key as varchar(8)),9) +"
                    reply &= " '~' + Right('000' + Cast(Visit_No as varchar(4)),4) +"
                    ' Revision_No is padded to 4 digits here and to 2 for Visit_Log. In both it
                    ' matches the Revision_No padding in key1.
                    reply &= " '~' + Right('000' + Cast(Revision_No as varchar(4)),4) +"
                    reply &= " '~' + Right('00' + Cast(Med_Key as varchar(3)),3) +"
                    reply &= " '~' + Right('0' + Cast(Med_No as varchar(2)),2) > '" & key1.Replace("'", "''")
                    reply &= "' Order By Visit_Meds.Student_Key, Visit_No, Revision_No, Med_Key, Med_No"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Visit_Meds'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Visits data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Visit Meds (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 1234, Visit_No 17, Revision_No 2, Med_Key 12 and Med_No
                    ' 1 give "000001234~0017~0002~012~01".
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Visit_No.ToString("0000")
                    key1 &= "~" & item.Revision_No.ToString("0000") & "~" & item.Med_Key.ToString("000")
                    key1 &= "~" & item.Med_No.ToString("00")
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Visit Meds table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235268,
                    "Error loading Visit Meds table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Visit Procedures...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New Visit_Procs
                lbl_DB_Loc.Content = "Uploading Visit Procedures"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' Visit procedures use the same layout as visit medications, with Proc_No (3
                    ' digits) and Seq_No (2 digits) as the last two parts.
                    reply = "Select Top " & topx.ToString & " Visit_Procs.*"
                    reply &= " From Students (Nolock) Left Join Visit_Procs (Nolock)"
                    reply &= " On Visit_Procs.Student_Key = Students.Student_Key"
                    reply &= " Where Right('00000000' + Cast(Visit_Procs.Student_Key as varchar(8)),9) +"
                    reply &= " '~' + Right('000' + Cast(Visit_No as varchar(4)),4) +"
                    reply &= " '~' + Right('000' + Cast(Revision_No as varchar(4)),4) +"
                    reply &= " '~' + Right('00' + Cast(Proc_No as varchar(3)),3) +"
                    reply &= " '~' + Right('0' + Cast(Seq_No as varchar(2)),2) > '" & key1.Replace("'", "''")
                    reply &= "' Order By Visit_Procs.Student_Key, Visit_No, Revision_No, Proc_No, Seq_No"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Visit_Procs'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Visits data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Visit Procedures (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 1234, Visit_No 17, Revision_No 2, Proc_No 5 and Seq_No
                    ' 1 give "000001234~0017~0002~005~01".
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Visit_No.ToString("0000")
                    key1 &= "~" & item.Revision_No.ToString("0000") & "~" & item.Proc_No.ToString("000")
                    key1 &= "~" & item.Seq_No.ToString("00")
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Visit Procedures table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235268,
                    "Error loading Visit Procs table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Visit Special...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New Visit_Spcls
                lbl_DB_Loc.Content = "Uploading Special Visit data"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' Special visit rows end their key with the unpadded Visit_Type text after the
                    ' padded visit and revision numbers.
                    reply = "Select Top " & topx.ToString & " Visit_Special.*"
                    reply &= " From Students (Nolock) Left Join Visit_Special (Nolock)"
                    reply &= " On Visit_Special.Student_Key = Students.Student_Key"
                    reply &= " Where Right('00000000' + Cast(Visit_Special.Student_Key as varchar(8)),9) +"
                    reply &= " '~' + Right('000' + Cast(Visit_No as varchar(4)),4) +"
                    reply &= " '~' + Right('000' + Cast(Revision_No as varchar(4)),4) +"
                    reply &= " '~' + Visit_Type > '" & key1.Replace("'", "''")
                    reply &= "' Order By Visit_Special.Student_Key, Visit_No, Revision_No, Visit_Type"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    SafeNativeMethods.Do_Events()
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Visit_Special'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Visit Special data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Special Visits (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX5.DB_Add()
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 1234, Visit_No 17 and Revision_No 2 give
                    ' "000001234~0017~0002~" followed by the Visit_Type text.
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Visit_No.ToString("0000")
                    key1 &= "~" & item.Revision_No.ToString("0000") & "~" & item.Visit_Type
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                    SafeNativeMethods.Do_Events()
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Visit Specials table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235270,
                    "Error loading Visit Specials table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Audits...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX5 = New Visit_Reviews
                ' Set before loading, and only for this table, so the collection is told to ignore
                ' invalid records.
                tableX5.IgnoreInvalidRecs = True
                lbl_DB_Loc.Content = "Uploading Audit data"
                key1 = " "
                last_key1 = "*"
                rc = 0
                Do
                    ' Audit rows are keyed by student, visit, full date and time, and
                    ' Review_Action.
                    reply = "Select Top " & topx.ToString & " Visit_Review.*"
                    reply &= " From Students (Nolock) Left Join Visit_Review (Nolock)"
                    reply &= " On Visit_Review.Student_Key = Students.Student_Key"
                    reply &= " Where Right('00000000' + Cast(Visit_Review.Student_Key as varchar(8)),9) +"
                    reply &= " '~' + Right('000' + Cast(Visit_No as varchar(4)),4) +"
                    ' Style 121 keeps the date and the time of Date_Time to the millisecond, so the
                    ' key, and therefore the paging, follows the Order By.
                    reply &= " '~' + Convert(varchar, Date_Time, 121) +"
                    reply &= " '~' + Review_Action > '" & key1.Replace("'", "''")
                    reply &= "' Order By Visit_Review.Student_Key, Visit_No, Date_Time, Review_Action"
                    NA_Globals.ConnectionStringMain = from_connstr
                    tableX5.Clear()
                    ' Unlike the other paged sections, this load is not preceded by a Do_Events
                    ' call.
                    inx = tableX5.Load_col(reply, lcl2)
                    If inx < 0 Then
                        reply = "A problem was encountered when copying the table 'Visit_Review'. rc=" & inx.ToString
                        ShowMsg(reply, "Error loading Visit Review data")
                        If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                        Return False
                    ElseIf inx = 0 Then
                        Exit Do
                    End If
                    rc += inx
                    lbl_DB_Loc.Content = "Uploading Audit data (" & rc.ToString("###,##0") & ")"
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    ' A failed write here does not stop the copy. rc drops by one, and paging
                    ' still moves past that batch using its last row's key.
                    Try
                        tableX5.DB_Add()
                    Catch ex As Exception
                        rc -= 1
                    End Try
                    ' The key is read from the loaded collection whether or not the write
                    ' succeeded.
                    Dim item = tableX5(tableX5.Count - 1)
                    ' Example: Student_Key 1234 and Visit_No 17 start the key as "000001234~0017",
                    ' followed by the time stamp and Review_Action.
                    key1 = item.Student_Key.ToString("000000000") & "~" & item.Visit_No.ToString("0000")
                    ' Matches the style 121 date and time text used in the Where clause.
                    key1 &= "~" & item.Date_Time.ToString("yyyy-MM-dd HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)
                    key1 &= "~" & item.Review_Action
                    item = Nothing
                    If last_key1 = key1 Then    ' Databases are equal
                        Exit Do
                    Else
                        last_key1 = key1
                    End If
                Loop
            Catch ex As Exception
                ShowMsg(ex.Message, "Visit Review table load error")
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235511,
                    "Error loading Visit Review table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Ini_Data...
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX2 = New Ini_Data
                lbl_DB_Loc.Content = "Uploading List data"
                SafeNativeMethods.Do_Events()
                NA_Globals.ConnectionStringMain = from_connstr
                ' Lists are copied in one query. Rows of School_No 999 and the 'Version' section
                ' are left out.
                rc = tableX2.Load_col("Select * From Lists (Nolock) Where School_No <> 999 And Section_Name <> 'Version'", lcl2)
                ' As with Schools, a load with no rows is treated as a failure and returns False.
                If rc < 1 Then
                    reply = "A problem was encountered when copying the table 'Lists'. rc=" & rc.ToString
                    ShowMsg(reply, "Error loading List data")
                    If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                    Return False
                Else
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX2.DB_Add()
                End If
                tableX2 = Nothing
            Catch ex As Exception
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235512,
                    "Error loading Lists table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            '----------------------------------------------------------------------------------------------------
            ' Users
            '----------------------------------------------------------------------------------------------------
            '
            Try
                Dim tableX2 = New NA_Users
                Dim user_Sch_No As Integer
                lbl_DB_Loc.Content = "Uploading Users data"
                SafeNativeMethods.Do_Events()
                NA_Globals.ConnectionStringMain = from_connstr
                ' Users are copied in one query, again without School_No 999.
                rc = tableX2.Load_col("Select * From Users (Nolock) Where School_No <> 999", lcl2)
                If rc < 1 Then
                    reply = "A problem was encountered when copying the table 'Users'. rc=" & rc.ToString
                    ShowMsg(reply, "Error loading Users data")
                    If uiTrace Then Logit.LogMulti("Admin.Copy_DB: " & reply)
                    Return False
                Else
                    ' rc of at least 1 guarantees that item 0 exists, so reading the first user's
                    ' School_No cannot go out of range.
                    user_Sch_No = tableX2(0).School_No
                    NA_Globals.ConnectionStringMain = to_connstr
                    NA_Globals.DBType = net2
                    SafeNativeMethods.Do_Events()
                    tableX2.DB_Add()
                End If
                tableX2 = Nothing
            Catch ex As Exception
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Abort, 235514,
                    "Error loading Users table.", ex, "No remedy is available.", "Admin:Copy_DB")
                If rethrow Then
                    Throw
                End If
                Return False
            End Try
            '
            ShowMsg("Database copy completed successfully", "Data Copied")
            Return True
        Catch ex As Exception
            ' This outer handler uses Ignore rather than Abort. If it does not ask for a rethrow,
            ' the function ends with no Return, so it yields False, the Boolean default.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Ignore, 235513,
                "Error Copying data between databases.", ex, "No remedy is available.", "Admin:Copy_DB")
            If rethrow Then
                Throw
            End If
        Finally
            ' The Finally block also runs after every Return False inside the nested sections, so
            ' the global type and connection string are restored on every exit path.
            NA_Globals.DBType = save_type
            NA_Globals.ConnectionStringMain = cur_connstr      ' restore original connection string
            ' Restores the cursor set to Wait at the start, whatever the result.
            Cursor = Cursors.Arrow
        End Try
    End Function
#End Region   ' Data Copy


End Class
