' Keeps the MedTrack rows of one student, optionally narrowed to one Med_Key and Med_No, loaded
' through the GenericDBTable base with a filter built in Get_Tracks. The constructor calls
' InitLocalVars, which fills the class and table names used by the delete builders and error
' logging. BuildDeleteStatement and DB_Delete remove stored rows by key. Adjusted_Current_Level,
' DateSort, GetHighestSeq_No and the Status functions work only on rows already loaded, so
' Get_Tracks must run before them.
Imports System.Data.SqlClient
Imports System.Text


<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MedTracks
    Inherits GenericDBTable(Of MedTrack)

    ''' <summary>
    ''' DB_Delete sets this from the error handler's answer; True makes the caught exception
    ''' propagate.
    ''' </summary>
    Private rethrow As Boolean

    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean
    ''' <summary>
    ''' InitLocalVars runs after MyBase.New and writes the local fields through ByRef, so
    ''' lclTableName is filled before any delete statement is built.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, _
    ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)

        ClsName = "MedTracks"
        TableName = "MedTrack"
        ObjType = "MedTrack"
        DfltSortOrder = "Student_Key, Med_Key, Med_No, Brought_Date, Seq_No"
        ' NeedKey is False, in line with the AssureKeyIsSet overrides below, which return -1
        ' without touching the record.
        NeedKey = False
        IgnoreInvalidRecs = False
    End Sub
    ''' <summary>
    ''' Returns the indexed row's Current_Level plus that of every other associated row (Start_Level
    ''' &lt; 0) whose AssociatedSeqNo equals the indexed row's Seq_No. An index outside the list
    ''' gives 0. Example: row 0 has Seq_No 3 and Current_Level 10, and an associated row with
    ''' Brought_Date 1/3/1900 (AssociatedSeqNo 3) has Current_Level 2, so the result is 12.
    ''' </summary>
    Public Function Adjusted_Current_Level(ByVal indx As Integer) As Decimal
        Dim mt As MedTrack
        Dim assoc_seqNo As Short
        Dim retval As Decimal
        Dim i As Integer

        retval = 0
        If indx >= 0 AndAlso indx < Me.Count Then
            retval = Me.Item(indx).Current_Level
            assoc_seqNo = Me.Item(indx).Seq_No
            For i = 0 To Me.Count - 1
                If i <> indx Then
                    mt = Me.Item(i)
                    If mt.Start_Level < 0 AndAlso assoc_seqNo = mt.AssociatedSeqNo Then
                        retval += mt.Current_Level
                    End If
                    mt = Nothing
                End If
            Next
        End If
        Return retval
    End Function
    Public Overrides Function AssureKeyIsSet(ByRef rec As MedTrack) As Integer
        Return -1
    End Function
    Public Overrides Function AssureKeyIsSet(ByRef rec As MedTrack, ByVal nextKy As Integer) As Integer
        Return -1
    End Function
    ''' <summary>
    ''' With rows loaded, the statement deletes every stored row for the first row's Student_Key,
    ''' Med_Key and Med_No whose Brought_Date and Seq_No pair is not in the list, so all rows must
    ''' share those three keys. Two rows give "... And Not ((Brought_Date = a And Seq_No = 1) OR
    ''' (Brought_Date = b And Seq_No = 2))". With no rows, a Ky above 0 builds a delete for that
    ''' student with Med_Key -999, and a Ky of 0 or less returns an empty string.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        Dim retval As New StringBuilder

        If Me.Count = 0 Then
            If Ky > 0 Then
                retval.Append("Delete From " & lclTableName)
                retval.Append(" Where Student_Key = " & Ky.ToString)
                retval.Append(" And Med_Key = " & Prep_Fld(-999))
            End If
        Else
            retval.Append("Delete From " & lclTableName)
            retval.Append(" Where Student_Key = " & Me.Item(0).Student_Key.ToString)
            retval.Append(" And Med_Key = " & Prep_Fld(Me.Item(0).Med_Key))
            retval.Append(" And Med_No = " & Prep_Fld(Me.Item(0).Med_No))
            retval.Append(" And Not (")
            For everyRec As Integer = 0 To Me.Count - 1
                If everyRec > 0 Then
                    retval.Append(" OR ")
                End If
                retval.Append("(Brought_Date = " & Prep_Fld(Me.Item(everyRec).Brought_Date))
                retval.Append(" And Seq_No = " & Prep_Fld(Me.Item(everyRec).Seq_No) & ")")
            Next
            retval.Append(")")
        End If
        Return retval.ToString
    End Function
    ''' <summary>
    ''' Builds a new MedTrack field by field, IsNew included. Brought_Date is copied directly, so an
    ''' associated row's stored sequence number survives without passing through AssociatedSeqNo.
    ''' </summary>
    Public Shared Function Copy(ByRef mt As MedTrack) As MedTrack
        Return New MedTrack With {.Student_Key = mt.Student_Key, .Med_Key = mt.Med_Key, .Med_No = mt.Med_No, _
                                            .Brought_Date = mt.Brought_Date, .Seq_No = mt.Seq_No, .Expiration_Date = mt.Expiration_Date, _
                                            .Start_Level = mt.Start_Level, .Current_Level = mt.Current_Level, _
                                            .Brought_By = mt.Brought_By, .Disposition = mt.Disposition, _
                                            .IsNew = mt.IsNew}
    End Function
    Public Function Count() As Integer
        Return MyBase.Count
    End Function
    ''' <summary>
    ''' Reorders the rows by a 16-character key made of two yyyyMMdd dates, where any unset date
    ''' (before 6/24/1905) is written as 29991231 so it sorts last. Ordinary rows use Brought_Date
    ''' then Expiration_Date; associated rows use Expiration_Date followed by 29991231. Example: a
    ''' row brought 3/5/2020 with no expiration gets the key "2020030529991231".
    ''' </summary>
    Public Sub DateSort()
        Dim mts_upperbound As Integer
        Dim bufstr As String
        Dim mtTemp As MedTrack
        Dim mtsTemp As MedTracks
        Dim keys() As String
        Dim indexes() As Integer
        Dim everyMedTrack As Integer

        mts_upperbound = Me.Count - 1
        ' A list with fewer than two rows is already in order.
        If mts_upperbound < 1 Then
            Exit Sub
        End If
        ReDim keys(mts_upperbound), indexes(mts_upperbound)
        For everyMedTrack = 0 To Me.Count - 1
            With Me.Item(everyMedTrack)
                If .Start_Level < 0 Then
                    If .Expiration_Date < #6/24/1905# Then
                        bufstr = "29991231"
                    Else
                        bufstr = .Expiration_Date.ToString("yyyyMMdd")
                    End If
                    bufstr &= "29991231"
                Else
                    If .Brought_Date < #6/24/1905# Then
                        bufstr = "29991231"
                    Else
                        bufstr = .Brought_Date.ToString("yyyyMMdd")
                    End If
                    If .Expiration_Date < #6/24/1905# Then
                        bufstr &= "29991231"
                    Else
                        bufstr &= .Expiration_Date.ToString("yyyyMMdd")
                    End If
                End If
            End With
            keys(everyMedTrack) = bufstr
        Next

        ' After this call, indexes is read as the row positions in key order.
        Sort_strs(keys, indexes)
        mtsTemp = New MedTracks
        For everyMedTrack = 0 To Me.Count - 1
            mtTemp = Me.Item(indexes(everyMedTrack))
            mtsTemp.Add(mtTemp)
            mtTemp = Nothing
        Next
        ' The same MedTrack objects are put back in the new order, because mtsTemp holds only
        ' references to them.
        Me.Clear()
        Me.AddRange(mtsTemp)
        mtsTemp = Nothing
    End Sub
    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer)
        DB_Delete(dbtyp, student_ky, -1, -1)
    End Sub
    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal Med_Key As Integer)
        DB_Delete(dbtyp, student_ky, Med_Key, -1)
    End Sub
    ''' <summary>
    ''' Deletes straight from the database without changing the loaded rows. Med_No narrows the
    ''' delete only when Med_Key is above 0, so the two-argument overload (Med_Key -1) removes all
    ''' of the student's rows. A dbtyp of -1 selects NA_Globals.DBType.
    ''' </summary>
    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal Med_Key As Integer, ByVal Med_No As Integer)
        Dim sql As String
        Dim rc As Integer
        Dim db_Typ As Short

        rc = 0
        Try
            If dbtyp = -1 Then
                db_Typ = NA_Globals.DBType
            Else
                db_Typ = dbtyp
            End If
            sql = "DELETE FROM " & lclTableName
            sql &= " WHERE Student_Key = " & student_ky.ToString
            If Med_Key > 0 Then
                sql &= " AND Med_Key = " & Med_Key.ToString
                If Med_No > -1 Then
                    sql &= " AND Med_No = " & Med_No.ToString
                End If
            End If
            Call DB_Access.Run_SQL_Cmd(db_Typ, sql, rc)
        Catch ex As Exception
            ' The error is logged, and the exception leaves this method only if the handler
            ' answers True; otherwise the failed delete goes unreported to the caller.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.WriteEventLog Or Error_Handler.ErrActions.WriteLogfile, 235155, _
                                                "Error deleting records from database.", ex, "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then
                Throw
            End If
        End Try
    End Sub
    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As MedTrack)

    End Sub
    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As MedTrack)

    End Sub
    Public Function Get_Index(ByVal bDate As Date) As Integer
        Return Me.Get_Index(bDate, -1)
    End Function
    ''' <summary>
    ''' Returns the position of the first row whose Brought_Date equals bDate exactly, time of day
    ''' included, and whose Seq_No equals seqNo. A negative seqNo matches any Seq_No, and -1 is
    ''' returned when nothing matches.
    ''' </summary>
    Public Function Get_Index(ByVal bDate As Date, ByVal seqNo As Short) As Integer
        Dim i As Integer
        Dim retval As Integer
        Dim wantFirst As Boolean

        retval = -1
        wantFirst = seqNo < 0
        For i = 0 To Me.Count - 1
            If bDate = Me.Item(i).Brought_Date Then
                If wantFirst OrElse Me.Item(i).Seq_No = seqNo Then
                    retval = i
                    Exit For
                End If
            End If
        Next
        Return retval
    End Function
    Public Function Get_Tracks(ByVal student_ky As Integer) As Integer
        Return Me.Get_Tracks(student_ky, 0, -1, -1)
    End Function
    Public Function Get_Tracks(ByVal student_ky As Integer, ByVal Med_Key As Short) As Integer
        Return Me.Get_Tracks(student_ky, Med_Key, -1, -1)
    End Function
    Public Function Get_Tracks(ByVal student_ky As Integer, ByVal Med_Key As Short, ByVal Med_No As Integer) As Integer
        Return Me.Get_Tracks(student_ky, Med_Key, Med_No, -1)
    End Function
    ''' <summary>
    ''' Clears the list, then loads the rows that match a filter built from the keys. A Med_Key of 0
    ''' or less loads every Med_Key for the student, and Med_No is added only together with a
    ''' positive Med_Key. Returns whatever Load_col returns.
    ''' </summary>
    Public Function Get_Tracks(ByVal student_ky As Integer, ByVal Med_Key As Short, ByVal Med_No As Integer, ByVal dbtyp As Short) As Integer
        Dim selstr As String

        Me.Clear()
        If dbtyp = -1 Then
            dbtyp = NA_Globals.DBType
        End If

        selstr = "Student_Key = " & student_ky.ToString
        If Med_Key > 0 Then
            selstr &= " AND Med_Key = " & Med_Key.ToString
            If Med_No > -1 Then
                selstr &= " AND Med_No = " & Med_No.ToString
            End If
        End If

        Return Load_col(selstr, dbtyp)
    End Function
    ''' <summary>
    ''' Finds the largest Seq_No among rows whose Med_No equals medNo, or among all rows when medNo
    ''' is negative. The result is never below 1, so an empty list gives 1. Example: Seq_No values 2
    ''' and 5 give 5.
    ''' </summary>
    Public Function GetHighestSeq_No(ByVal medNo As Integer) As Integer
        Dim i As Integer
        Dim curSeqNo As Integer
        Dim retval As Integer
        Dim wantAllMeds As Boolean

        wantAllMeds = medNo < 0
        retval = 1
        For i = 0 To Me.Count - 1
            If wantAllMeds OrElse Me.Item(i).Med_No = medNo Then
                curSeqNo = Me.Item(i).Seq_No
                If curSeqNo > retval Then
                    retval = curSeqNo
                End If
            End If
        Next
        Return retval
    End Function
    ''' <summary>
    ''' The -1 defaults for the keys fail this check, so a MedTrack whose keys were never filled is
    ''' rejected.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As MedTrack) As Boolean
        Return rec.Student_Key > 0 AndAlso rec.Med_Key >= 0 AndAlso rec.Med_No >= 0
    End Function
    ''' <summary>
    ''' Returns the highest grade among the rows and stops at the first 2, since nothing ranks
    ''' higher. A result of -1, meaning no rows or only associated rows, is reported as 2. Example:
    ''' grades 0, -1 and 1 give 1.
    ''' </summary>
    Public Function Status() As Integer
        Dim myStat As Integer
        Dim retval As Integer

        retval = -1
        For Me_key As Integer = 0 To Me.Count - 1
            myStat = Me.Item(Me_key).Status
            If retval < myStat Then
                retval = myStat
                If retval = 2 Then
                    Exit For
                End If
            End If
        Next
        If retval = -1 Then
            retval = 2
        End If

        Return retval
    End Function
    ''' <summary>
    ''' Uses the same reduction as Status(), but each row is graded against asOfDate.
    ''' </summary>
    Public Function Status(ByVal asOfDate As Date) As Integer
        Dim myStat As Integer
        Dim retval As Integer

        retval = -1
        For Me_key As Integer = 0 To Me.Count - 1
            myStat = Me.Item(Me_key).Status(asOfDate)
            If retval < myStat Then
                retval = myStat
                If retval = 2 Then
                    Exit For
                End If
            End If
        Next
        If retval = -1 Then
            retval = 2
        End If
        Return retval
    End Function
    ''' <summary>
    ''' Does nothing for this table.
    ''' </summary>
    Public Overrides Sub WhenConnDropped(ByRef rec As MedTrack)

    End Sub
End Class
