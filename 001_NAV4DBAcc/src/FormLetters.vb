' Stores, reads, checks and removes form-letter text in the FormLetters table, keyed by school
' number, letter name and letter type. Every public overload hands off to one full-parameter
' Delete, Exists, Fetch or Update. That method first turns a school number outside 1 to 999 into
' StartDB.School_Number or 999, and writes it back through the ByRef argument. Update splits the
' text into 8000-character rows inside a transaction, and Fetch joins those rows back in order.
' Option Compare Text makes the string comparisons below, such as the version and count checks,
' text comparisons.
Option Compare Text

<System.Runtime.InteropServices.ComVisible(False)>
Public NotInheritable Class FormLetters


    ''' <summary>
    ''' These overloads pass -1 for the school so the current school is used. Except for Delete,
    ''' they turn on the fallback to school 999.
    ''' </summary>
    Public Function Delete(ByVal nam As String) As Boolean

        Dim schlNo As Short = -1
        ' A local is used because the full overload takes the school ByRef and writes the resolved
        ' number back; here that number is thrown away.
        Return Delete(schlNo, nam, "", -1, False)

    End Function

    ''' <summary>
    ''' Because schlNo is passed on ByRef, the caller's variable ends up holding the school number
    ''' that was actually used.
    ''' </summary>
    Public Function Delete(ByRef schlNo As Short, ByVal nam As String) As Boolean

        Return Delete(schlNo, nam, "", -1, False)

    End Function

    Public Function Delete(ByVal nam As String, ByVal dbtyp As Short) As Boolean

        Dim schlNo As Short = -1
        Return Delete(schlNo, nam, "", dbtyp, False)

    End Function

    Public Function Delete(ByRef schlNo As Short, ByVal nam As String,
                           ByVal flTyp As String) As Boolean

        Return Delete(schlNo, nam, flTyp, -1, False)

    End Function

    Public Function Delete(ByRef schlNo As Short, ByVal nam As String,
                           ByVal dbtyp As Short) As Boolean
        Return Delete(schlNo, nam, "", dbtyp, False)

    End Function

    Public Function Delete(ByRef schlNo As Short, ByVal nam As String,
                           ByVal flTyp As String, ByVal dbtyp As Short) As Boolean
        Return Delete(schlNo, nam, flTyp, dbtyp, False)

    End Function

    ''' <summary>
    ''' Builds a DELETE for the resolved school and adds name and type filters only when they are
    ''' non-blank, so a blank name removes every letter of that school (and type). Returns True only
    ''' when rows were removed. With try999 set, it also tries school 999 when the first school had
    ''' none, and on success sets schlNo to 999.
    ''' </summary>
    Public Function Delete(ByRef schlNo As Short, ByVal nam As String,
                           ByVal flTyp As String, ByVal dbtyp As Short,
                           ByVal try999 As Boolean) As Boolean
        Dim strSq As String
        Dim recordsAffected As Int32 = 0
        Dim totalRecordsAffected As Int64 = 0
        Dim rc As Boolean = False

        Try
            ' Example: schlNo -1 with StartDB.School_Number 12 becomes 12; if School_Number were 0
            ' or 1000, it becomes 999.
            If schlNo <= 0 OrElse schlNo >= 1000 Then
                If (StartDB.School_Number > 0) AndAlso (StartDB.School_Number < 1000) Then
                    schlNo = StartDB.School_Number
                Else
                    schlNo = 999
                End If
            End If
            flTyp = flTyp.Trim


            strSq = "Delete FROM FormLetters"
            strSq &= " Where School_No = " & GenDB.Prep_Fld(schlNo)
            If nam.Trim.Length > 0 Then
                strSq &= " And FormLetter_Name = " & GenDB.Prep_Fld(nam)
            End If
            If flTyp.Trim.Length > 0 Then
                strSq &= " And FormLetter_Type = " & GenDB.Prep_Fld(flTyp)
            End If
            If StartDB.dbaTrace Then
                Call StartDB.Put2LogFile("FormLetters.Delete: SQL Statement=" & strSq)
            End If
            ' dbtyp is passed through as given, including -1. The branches below treat a nonzero
            ' recordsAffected as a failure and a positive totalRecordsAffected as rows deleted.
            Call StartDB.DB_Access.Run_SQL_Cmd(dbtyp, strSq,
                                                recordsAffected,
                                                totalRecordsAffected)
            If recordsAffected <> 0 Then
                'Real error
                rc = False
            ElseIf totalRecordsAffected > 0 Then
                'Record was found
                rc = True
            ElseIf try999 = True AndAlso schlNo <> 999 Then
                'Try alternate school

                rc = Delete(999, nam, flTyp, dbtyp)
                ' The four-argument overload called above passes try999 as False, so the fallback
                ' goes one level only. schlNo changes to 999 only when that delete removed rows.
                If rc = True Then schlNo = 999
            End If

        Catch ex As Exception
            ' HandleError decides whether the exception is rethrown; when it returns False, the
            ' error is swallowed and the method reports False.
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowErrorMsg Or
                                Error_Handler.ErrActions.LogErrorMsg Or
                                Error_Handler.ErrActions.SendErrorEmail,
                                235079, "Error retrieving data from FormLetters table.", ex,
                                "No remedy is available.", "FormLetters:Delete") Then Throw
            rc = False
        End Try

        Return rc

    End Function

    Public Function Exists(ByVal nam As String) As Boolean

        Dim schlNo As Short = -1
        Return Exists(schlNo, nam, "", -1, True)

    End Function
    Public Function Exists(ByRef schlNo As Short,
                           ByVal nam As String) As Boolean

        Return Exists(schlNo, nam, "", -1, True)

    End Function
    Public Function Exists(ByVal nam As String, ByVal dbtyp As Short) As Boolean

        Dim schlNo As Short = -1
        Return Exists(schlNo, nam, "", dbtyp, True)

    End Function
    Public Function Exists(ByRef schlNo As Short,
                           ByVal nam As String,
                           ByVal flTyp As String) As Boolean

        Return Exists(schlNo, nam, flTyp, -1, True)

    End Function
    Public Function Exists(ByRef schlNo As Short,
                           ByVal nam As String,
                           ByVal dbtyp As Short) As Boolean

        Return Exists(schlNo, nam, "", dbtyp, True)

    End Function

    Public Function Exists(ByRef schlNo As Short,
                           ByVal nam As String,
                           ByVal flTyp As String, ByVal dbtyp As Short) As Boolean

        Return Exists(schlNo, nam, flTyp, dbtyp, True)

    End Function

    ''' <summary>
    ''' Counts matching rows at the resolved school, dropping the name or type filter when it is
    ''' blank, so a blank name asks whether the school has any letter at all. With try999 set and no
    ''' rows found, it repeats the count for school 999.
    ''' </summary>
    Public Function Exists(ByRef schlNo As Short,
                           ByVal nam As String,
                           ByVal flTyp As String, ByVal dbtyp As Short,
                           ByVal try999 As Boolean) As Boolean
        Dim strSq As String
        Dim rc As Boolean = False

        Try
            If schlNo <= 0 OrElse schlNo >= 1000 Then
                If (StartDB.School_Number > 0) AndAlso (StartDB.School_Number < 1000) Then
                    schlNo = StartDB.School_Number
                Else
                    schlNo = 999
                End If
            End If
            flTyp = flTyp.Trim

            strSq = "SELECT Count(*) as CNT"
            strSq &= " FROM FormLetters (Nolock)"
            strSq &= " Where School_No = " & GenDB.Prep_Fld(schlNo)
            If nam.Trim.Length > 0 Then
                strSq &= " And FormLetter_Name = " & GenDB.Prep_Fld(nam)
            End If
            If flTyp.Trim.Length > 0 Then
                strSq &= " And FormLetter_Type = " & GenDB.Prep_Fld(flTyp)
            End If
            If StartDB.dbaTrace Then
                Call StartDB.Put2LogFile("FormLetters.Exists: SQL Statement=" & strSq)
            End If

            ' The scalar is compared as text against "0", so a count such as "3" counts as found
            ' and "0" does not.
            If StartDB.DB_Access.ScalarResult(dbtyp, strSq) > "0" Then
                'Record was found
                rc = True
            ElseIf try999 = True AndAlso schlNo <> 999 Then
                'Try alternate school
                rc = Exists(999, nam, flTyp, dbtyp)
                ' The overload called above turns try999 back on, but with the school at 999 the
                ' fallback branch cannot run again. schlNo becomes 999 only when a row was found
                ' there.
                If rc = True Then schlNo = 999
            End If

        Catch ex As Exception
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowErrorMsg Or
                                Error_Handler.ErrActions.LogErrorMsg Or
                                Error_Handler.ErrActions.SendErrorEmail,
                                235079, "Error retrieving data from FormLetters table.", ex,
                                "No remedy is available.", "FormLetters:Exists") Then Throw
            rc = False
        End Try

        Return rc

    End Function

    Public Function Fetch(ByVal nam As String) As String

        Dim schlNo As Short = -1
        Return (Fetch(schlNo, nam, "", -1, True))

    End Function
    Public Function Fetch(ByRef schlNo As Short, ByVal nam As String) As String

        Return Fetch(schlNo, nam, "", -1, True)

    End Function
    Public Function Fetch(ByVal nam As String,
                          ByVal dbtyp As Short) As String

        Dim schlNo As Short = -1
        Return Fetch(schlNo, nam, "", dbtyp, True)

    End Function
    Public Function Fetch(ByRef schlNo As Short, ByVal nam As String,
                          ByVal flTyp As String) As String

        Return Fetch(schlNo, nam, flTyp, -1, True)

    End Function
    Public Function Fetch(ByRef schlNo As Short, ByVal nam As String,
                          ByVal dbtyp As Short) As String

        Return Fetch(schlNo, nam, "", dbtyp, True)

    End Function

    Public Function Fetch(ByRef schlNo As Short, ByVal nam As String,
                          ByVal flTyp As String, ByVal dbtyp As Short) As String

        Return Fetch(schlNo, nam, flTyp, dbtyp, True)

    End Function

    ''' <summary>
    ''' Appends the FormLetter_Text of every matching row in ORDER BY order, so a letter that Update
    ''' stored as several chunks comes back whole. Returns an empty string when nothing matches here
    ''' or at the fallback school, or when an error is swallowed.
    ''' </summary>
    Public Function Fetch(ByRef schlNo As Short, ByVal nam As String,
                          ByVal flTyp As String, ByVal dbtyp As Short,
                          ByVal try999 As Boolean) As String
        Dim strSq As String
        Dim strLetter As String = ""
        Dim drLetter As SqlClient.SqlDataReader = Nothing

        Try
            If schlNo <= 0 OrElse schlNo >= 1000 Then
                If (StartDB.School_Number > 0) AndAlso (StartDB.School_Number < 1000) Then
                    schlNo = StartDB.School_Number
                Else
                    schlNo = 999
                End If
            End If
            flTyp = flTyp.Trim

            strSq = "SELECT FormLetter_Text"
            strSq &= " FROM FormLetters (Nolock)"
            strSq &= " Where School_No = " & GenDB.Prep_Fld(schlNo)
            If nam.Trim.Length > 0 Then
                strSq &= " And FormLetter_Name = " & GenDB.Prep_Fld(nam)
            End If
            If flTyp.Trim.Length > 0 Then
                strSq &= " And FormLetter_Type = " & GenDB.Prep_Fld(flTyp)
            End If
            ' Sorting by type, school and name keeps each letter's chunks together. On databases
            ' whose version text sorts after "4.09.00", Seq_No is added so the chunks join in the
            ' order Update numbered them.
            strSq &= " Order By FormLetter_Type, School_No, FormLetter_Name"
            If StartDB.NA_Globals.VersionNo_db > "4.09.00" Then
                strSq &= ", Seq_No"
            End If
            If StartDB.dbaTrace Then
                Call StartDB.Put2LogFile("FormLetters.Fetch: SQL Statement=" & strSq)
            End If

            drLetter = StartDB.DB_Access.Run_SQL_Select(dbtyp, strSq)
            ' Only a result with no rows triggers the fallback; a row at this school is used even
            ' if its text is blank.
            If drLetter.HasRows Then
                Do While drLetter.Read
                    strLetter &= GenDB.CatchNullC(drLetter, 0)
                Loop
            ElseIf try999 = True AndAlso schlNo <> 999 Then
                ' The reader is closed before the recursive Fetch opens its own. The Finally block
                ' calls CloseDataReader on drLetter again on every path.
                Call StartDB.DB_Access.CloseDataReader(drLetter)
                strLetter = Fetch(999, nam, flTyp, dbtyp)
                ' schlNo switches to 999 only when the fallback text is non-blank.
                If strLetter.Trim.Length > 0 Then schlNo = 999
            End If

        Catch ex As Exception
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowErrorMsg Or
                                Error_Handler.ErrActions.LogErrorMsg Or
                                Error_Handler.ErrActions.SendErrorEmail,
                                235079, "Error retrieving data from FormLetters table.", ex,
                                "No remedy is available.", "FormLetters:Fetch") Then Throw
            ' A swallowed error returns the same empty string as a missing letter.
            strLetter = ""
        Finally
            Call StartDB.DB_Access.CloseDataReader(drLetter)
        End Try

        Return strLetter

    End Function

    Public Sub Update(ByVal nam As String, ByVal txt As String)

        Dim schlNo As Short = -1
        Update(schlNo, nam, txt, "", -1, False)

    End Sub

    Public Sub Update(ByVal nam As String, ByVal txt As String,
                      ByVal dbtyp As Short)
        Dim schlNo As Short = -1
        Update(schlNo, nam, txt, "", dbtyp, False)
    End Sub

    Public Sub Update(ByRef schlNo As Short, ByVal nam As String, ByVal txt As String)
        Update(schlNo, nam, txt, "", -1, False)
    End Sub

    Public Sub Update(ByRef schlNo As Short, ByVal nam As String, ByVal txt As String,
                      ByVal dbtyp As Short)
        Update(schlNo, nam, txt, "", dbtyp, False)
    End Sub

    Public Sub Update(ByRef schlNo As Short, ByVal nam As String, ByVal txt As String,
                      ByVal flTyp As String, ByVal dbtyp As Short)
        Update(schlNo, nam, txt, flTyp, dbtyp, False)
    End Sub

    ''' <summary>
    ''' Rewrites a letter as one row per 8000-character chunk inside a single transaction. Unlike
    ''' the other methods, it first resolves dbtyp -1 to NA_Globals.DBType and sets a blank type to
    ''' "Regular", so the Exists, Delete and insert calls all see those values.
    ''' </summary>
    Public Sub Update(ByRef schlNo As Short, ByVal nam As String, ByVal txt As String,
                      ByVal flTyp As String, ByVal dbtyp As Short, ByVal InsertOnly As Boolean)
        Dim rc As Integer = 0
        Dim Letter As Integer = 0
        Dim strLetter As String
        Dim SqlLetter As String
        Dim InsertRecord As Boolean

        Try
            If dbtyp = -1 Then dbtyp = StartDB.NA_Globals.DBType
            If schlNo <= 0 OrElse schlNo >= 1000 Then
                If (StartDB.School_Number > 0) AndAlso (StartDB.School_Number < 1000) Then
                    schlNo = StartDB.School_Number
                Else
                    schlNo = 999
                End If
            End If
            If flTyp.Trim.Length = 0 Then
                flTyp = "Regular"
            End If
            ' Exists runs with try999 False and before the transaction begins, so it looks only at
            ' rows for this exact school, name and type. With InsertOnly set, the check is skipped
            ' and Delete still runs.
            If InsertOnly = True Then
                InsertRecord = True
            Else
                InsertRecord = Exists(schlNo, nam, flTyp, dbtyp, False)
            End If

            StartDB.DB_Access.Transaction("Begin")
            If InsertRecord = True Then
                Delete(schlNo, nam, flTyp, dbtyp, False)
            End If
            ' Example with 17000 characters: chunk 0 is characters 0 to 7999, chunk 1 is 8000 to
            ' 15999, chunk 2 is the last 1000 from 16000, and the loop stops at 24000. Exactly
            ' 8000 characters give one row. An empty text inserts nothing.
            Do While Letter * 8000 < txt.Length
                If (txt.Length - (Letter * 8000)) > 8000 Then
                    strLetter = txt.Substring(Letter * 8000, 8000)
                Else
                    strLetter = txt.Substring(Letter * 8000)
                End If

                ' VALUES has no column list, so the values must follow the table's column order:
                ' name, text chunk, school, type, and on newer databases the 1-based chunk number
                ' that Fetch sorts by as Seq_No.
                SqlLetter = "INSERT INTO FormLetters"
                SqlLetter &= " VALUES (" & GenDB.Prep_Fld(nam, 64)
                SqlLetter &= ", " & GenDB.Prep_Fld(strLetter, 8000)
                SqlLetter &= ", " & GenDB.Prep_Fld(schlNo)
                SqlLetter &= ", " & GenDB.Prep_Fld(flTyp, GenDB.Fld_Type.LengthVarChar)
                If StartDB.NA_Globals.VersionNo_db > "4.09.00" Then
                    SqlLetter &= ", " & GenDB.Prep_Fld(Letter + 1)
                End If
                SqlLetter &= ")"
                StartDB.DB_Access.Run_SQL_Cmd(dbtyp, SqlLetter, rc)

                Letter += 1
            Loop
            StartDB.DB_Access.Transaction("Commit")

        Catch ex As Exception
            ' Rollback runs before HandleError, so the transaction is ended whether or not the
            ' exception is then rethrown.
            StartDB.DB_Access.Transaction("Rollback")
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowErrorMsg Or
                            Error_Handler.ErrActions.LogErrorMsg Or
                            Error_Handler.ErrActions.SendErrorEmail,
                            235078, "Error when attempting to insert Form Letter in database.", ex,
                            "No remedy is available.", "FormLetters:Update") Then Throw
        End Try

    End Sub
End Class
