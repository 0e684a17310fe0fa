' Holds the SlidingScale records for a student, each identified by Student_Key, the reference
' triple Ref_Key, Ref_No and Ref_Seq_No, and Seq_No, on top of the generic table base. The
' constructor passes its own fields by reference to InitLocalVars, which fills in the table name
' and default sort order that the SQL-building methods read later. Get_Scales clears the
' collection and reloads it through Load_col using a where clause built from whichever filters are
' set. Get_Index and GetHighestSeq_No then search what was loaded, and DB_Delete removes rows by
' student, optionally narrowed to one Seq_No. No key is generated here, because both
' AssureKeyIsSet overloads return -1.
Partial Public Class SlidingScales
    Inherits GenericDBTable(Of SlidingScale)

#Region " Class Level Var Definitions: "

    ''' <summary>
    ''' Set from the error handler's return value in DB_Delete; when it is True, the caught
    ''' exception is thrown again.
    ''' </summary>
    Private rethrow As Boolean

    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

#End Region

#Region " Class Constructor and Other Initialization Code: "

    Public Sub New()
        MyBase.New()
        ' The arguments are ByRef, so InitLocalVars writes straight into these fields, and
        ' lclTableName is set before any SQL is built.
        Call InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "SlidingScales"
        TableName = "SlidingScales"
        ObjType = "SlidingScale"
        DfltSortOrder = "Student_Key, Ref_Key, Ref_No, Ref_Seq_No"
        ' NeedKey is False, which matches the AssureKeyIsSet overrides returning -1 instead of
        ' assigning a key.
        NeedKey = False
        IgnoreInvalidRecs = False
    End Sub

#End Region

#Region " Class Methods/Functions: "

    ''' <summary>
    ''' Leaves rec unchanged and returns -1; a record is identified by its Student_Key and reference
    ''' fields, not by a single generated key.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As SlidingScale) As Integer
        Return -1
    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As SlidingScale, ByVal nextKy As Integer) As Integer
        Return -1
    End Function

    ''' <summary>
    ''' With an empty collection, a positive Ky gives a delete by Student_Key plus a fixed Ref_Key
    ''' value passed through GenDB.Prep_Fld, and a Ky of zero or less returns an empty string. For
    ''' example, Ky = 12 gives "Delete From SlidingScales Where Student_Key = 12 And Ref_Key = "
    ''' followed by Prep_Fld's output.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String

        Dim rtnVal As New System.Text.StringBuilder
        Dim cnt As Integer = Me.Count

        If cnt = 0 Then
            'Then build the delete statement based on what is passed in:
            If Ky > 0 Then
                rtnVal.Append("Delete From " & lclTableName)
                rtnVal.Append(" Where Student_Key = " & Ky.ToString)
                rtnVal.Append(" And Ref_Key = " & GenDB.Prep_Fld(-999))
            End If
        Else
            'These records have foreign keys so we can do individual deletes:
            rtnVal.Append("Delete From " & lclTableName)
            ' Only the first item's key fields are used, so any later items have no effect on the
            ' statement.
            rtnVal.Append(" Where Student_Key = " & Me(0).Student_Key.ToString)
            rtnVal.Append(" And Ref_Key = " & GenDB.Prep_Fld(Me(0).Ref_Key))
            rtnVal.Append(" And Ref_No = " & GenDB.Prep_Fld(Me(0).Ref_No))
            rtnVal.Append(" And Ref_Seq_No = " & GenDB.Prep_Fld(Me(0).Ref_Seq_No))
        End If

        Return rtnVal.ToString

    End Function

    ''' <summary>
    ''' Shared method that fills a new SlidingScale with each listed field from md; the collection
    ''' itself is not touched.
    ''' </summary>
    Public Overloads Shared Function Copy(ByRef md As SlidingScale) As SlidingScale

        Dim rtnVal As New SlidingScale
        With rtnVal
            .Student_Key = md.Student_Key
            .Seq_No = md.Seq_No
            .Ref_Key = md.Ref_Key
            .Ref_No = md.Ref_No
            .Ref_Seq_No = md.Ref_Seq_No
            .Range_Amts = md.Range_Amts
            .AutoCalc = md.AutoCalc
            .BG_Target = md.BG_Target
            .BG_CorrectionFactor1 = md.BG_CorrectionFactor1
            .BG_Threshhold1 = md.BG_Threshhold1
            .BG_AdminAfterHrs = md.BG_AdminAfterHrs
            .BG_CorrectionFactor2 = md.BG_CorrectionFactor2
            .BG_Threshhold2 = md.BG_Threshhold2
            .CarbCoverage = md.CarbCoverage
            .Notes = md.Notes
            .IsNew = md.IsNew
            .Unit4CorFac = md.Unit4CorFac
            .Unit4CarbCnt = md.Unit4CarbCnt
        End With

        Return rtnVal

    End Function

    ''' <summary>
    ''' Hides the base Count and simply returns it, so callers through this type get the same value.
    ''' </summary>
    Public Shadows Function Count() As Integer
        'This will return the number of items currently in this collection:
        Return MyBase.Count()
    End Function

    ''' <summary>
    ''' Passing -1 fails the Seq_No &gt; 0 test, so every row for the student is deleted.
    ''' </summary>
    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal Student_ky As Integer)
        'Delete all records from database based on linkedKy
        Call Me.DB_Delete(dbtyp, Student_ky, -1)
    End Sub

    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal Student_ky As Integer, ByVal Seq_No As Short)
        'Delete all records from database based on linkedKy
        Dim TypeOfDB As Short     'This will hold either MS_Access or SQL_Server db type based on dbtyp
        Dim Sqlstmt As String
        Dim rc As Integer = 0

        Try
            ' A dbtyp of -1 means use the global StartDB.NA_Globals.DBType.
            If dbtyp = -1 Then
                TypeOfDB = StartDB.NA_Globals.DBType
            Else
                TypeOfDB = dbtyp
            End If

            Sqlstmt = ("DELETE FROM " & lclTableName)
            Sqlstmt = (Sqlstmt & (" WHERE Student_Key = " & Student_ky.ToString))
            ' A Seq_No of zero or less leaves this clause off. For example, Student_ky = 5 and
            ' Seq_No = 3 give "DELETE FROM SlidingScales WHERE Student_Key = 5 AND Seq_No = 3".
            If (Seq_No > 0) Then
                Sqlstmt = (Sqlstmt & (" AND Seq_No = " & Seq_No.ToString))
            End If
            StartDB.DB_Access.Run_SQL_Cmd(TypeOfDB, Sqlstmt, rc)

        Catch ex As Exception
            ' The error is logged under its code, and the handler's return value decides whether
            ' to rethrow.
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AddToLog, 235154, "Error deleting records from database.", ex, "No remedy is available.", lclClsName & ":DB_Delete")
            If Me.rethrow Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Left empty, so adding a record runs no extra table work from here.
    ''' </summary>
    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As SlidingScale)

    End Sub

    ''' <summary>
    ''' Left empty, so updating a record runs no extra table work from here.
    ''' </summary>
    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As SlidingScale)

    End Sub

    ''' <summary>
    ''' Linear scan that returns the first index matching all four values; it returns -1 if there is
    ''' no match or the collection is empty.
    ''' </summary>
    Public Function Get_Index(ByVal refKey As Short, ByVal refNo As Integer, ByVal refSeqNo As Integer, ByVal seqNo As Short) As Integer
        'This function will return the zero-based index to the item in this collection specified by the key parameters
        Dim rtnVal As Integer = -1
        Dim cnt As Integer = Me.Count - 1

        For i As Integer = 0 To cnt
            If refKey = Me(i).Ref_Key Then
                If refNo = Me(i).Ref_No Then
                    If refSeqNo = Me(i).Ref_Seq_No Then
                        If seqNo = Me(i).Seq_No Then
                            rtnVal = i
                            Exit For
                        End If
                    End If
                End If
            End If
        Next

        Return rtnVal

    End Function

    Public Function GetHighestSeq_No() As Integer

        ' Starting at 0 means an empty collection, or one where every Seq_No is at most 0, returns
        ' 0. Seq_No values 2, 5 and 3 return 5.
        Dim rtnVal As Integer = 0
        Dim curVal As Integer
        Dim cnt As Integer = Me.Count - 1

        For i As Integer = 0 To cnt
            curVal = Me(i).Seq_No
            If curVal > rtnVal Then
                rtnVal = curVal
            End If
        Next

        Return rtnVal

    End Function

    Public Function Get_Scales(ByVal student_ky As Integer) As Integer
        ' A Ref_Key of 0 fails the Ref_Key > 0 test, so only the student filter applies.
        Return Get_Scales(student_ky, 0, -1, -1, -1)
    End Function

    Public Function Get_Scales(ByVal student_ky As Integer, ByVal Ref_Key As Short) As Integer
        Return Get_Scales(student_ky, Ref_Key, -1, -1, -1)
    End Function

    Public Function Get_Scales(ByVal student_ky As Integer, ByVal Ref_Key As Short, ByVal Ref_No As Integer) As Integer
        Return Get_Scales(student_ky, Ref_Key, Ref_No, -1, -1)
    End Function

    Public Function Get_Scales(ByVal student_ky As Integer, ByVal Ref_Key As Short, ByVal Ref_No As Integer, ByVal Ref_Seq_No As Integer) As Integer
        Return Get_Scales(student_ky, Ref_Key, Ref_No, Ref_Seq_No, -1)
    End Function

    Public Function Get_Scales(ByVal student_ky As Integer, ByVal Ref_Key As Short, ByVal Ref_No As Integer, ByVal Ref_Seq_No As Integer, ByVal dbtyp As Short) As Integer

        Dim where_str As String
        ' Clearing first keeps the collection limited to this query's results.
        Clear()
        'First determine the dbtyp value:
        If dbtyp = -1 Then
            dbtyp = StartDB.NA_Globals.DBType
        End If

        'Now lets build our where clause:
        where_str = "Student_Key = " & student_ky.ToString

        ' Ref_No and Ref_Seq_No apply only when Ref_Key is positive. For example, student 7,
        ' Ref_Key 2, Ref_No -1 and Ref_Seq_No 4 give "Student_Key = 7 AND Ref_Key = 2 AND
        ' Ref_Seq_No = 4".
        If Ref_Key > 0 Then
            where_str = where_str & " AND Ref_Key = " & Ref_Key.ToString
            If Ref_No > -1 Then
                where_str = where_str & " AND Ref_No = " & Ref_No.ToString
            End If
            If Ref_Seq_No > -1 Then
                where_str = where_str & " AND Ref_Seq_No = " & Ref_Seq_No.ToString
            End If
        End If

        Return Load_col(where_str, dbtyp)

    End Function


    ''' <summary>
    ''' True as soon as any item reports Modified; an empty collection returns False.
    ''' </summary>
    Public ReadOnly Property Modified() As Boolean
        Get
            For Each sldScl As SlidingScale In Me
                If sldScl.Modified Then Return True
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Student_Key must be at least 1, while Ref_Key, Ref_Seq_No and Seq_No may be zero but not
    ''' negative; Ref_No is not checked.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As SlidingScale) As Boolean
        With rec
            If .Student_Key < 1 Then Return False
            If .Ref_Key < 0 Then Return False
            If .Ref_Seq_No < 0 Then Return False
            If .Seq_No < 0 Then Return False

            Return True
        End With
    End Function

    ''' <summary>
    ''' Left empty, so nothing happens to rec when the connection drops.
    ''' </summary>
    Public Overrides Sub WhenConnDropped(ByRef rec As SlidingScale)

    End Sub

#End Region

End Class
