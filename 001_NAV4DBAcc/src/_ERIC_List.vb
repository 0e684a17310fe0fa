' Persists student visit log records and their medication rows through a generic table-collection
' base. Visit_Logs and Visit_Meds are collections of Visit_Log and Visit_Med records. Each fills
' its table, class and sort settings in InitLocalVars at construction, builds WHERE text from key
' values, and hands that text to Load_col to load rows or to the DB_Access helpers to delete them.
' Keys are hierarchical (student key, visit number, revision number, and for medications a med key
' and med number), and a lower key only narrows a filter or delete when the higher ones were
' given. Deleting visit logs also deletes the matching rows in the visit sub tables, using the
' same WHERE clause.
Option Compare Text
Option Explicit On
Option Strict On
Imports System.Text

''' <summary>
''' Collection of Visit_Log records stored in the Visit_Log table, keyed by student, visit number
''' and revision number.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_Logs
    Inherits GenericDBTableWithDeletes(Of Visit_Log)
    ''' <summary>
    ''' Set by the error handler's answer in each Catch block, and read at once to decide whether to
    ''' rethrow.
    ''' </summary>
    Private rethrow As Boolean
#Region "Constants"
    ''' <summary>
    ''' Filled through ByRef by InitLocalVars in the constructor, so lclTableName holds "Visit_Log"
    ''' before any SQL is built from it.
    ''' </summary>
    Dim lclClsName, lclTableName, lclObjType, lclDfltSortOrder As String,
        lclNeedKey, lclMirror, lclIgnoreInvalidRecs As Boolean
    Private lclFetchTime As DateTime

#End Region

    ''' <summary>
    ''' InitLocalVars must run first, because the delete methods concatenate lclTableName and
    ''' lclClsName into SQL and error text.
    ''' </summary>
    Public Sub New()
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror,
                          lclIgnoreInvalidRecs)
        lclFetchTime = DateTime.Now
    End Sub

    ''' <summary>
    ''' NeedKey is True, so records of this table get a visit number through AssureKeyIsSet.
    ''' IgnoreInvalidRecs is False, unlike Visit_Meds.
    ''' </summary>
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
                              ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean,
                              ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "Visit_Logs"
        TableName = "Visit_Log"
        ObjType = "Visit_Log"
        DfltSortOrder = "Student_Key, Visit_Date desc, Visit_No desc, Revision_No desc"
        NeedKey = True
        IgnoreInvalidRecs = False
    End Sub

    ''' <summary>
    ''' Stamped with the current time by Get_Log just before each load.
    ''' </summary>
    Public Property FetchTime As DateTime
        Set(value As DateTime)
            If IsDBNull(value) Then
                lclFetchTime = DateTime.Now
            Else
                lclFetchTime = value
            End If
        End Set
        Get
            Return lclFetchTime
        End Get
    End Property

    ''' <summary>
    ''' A Visit_No below 1 means the record has no number yet, so the next free number for that
    ''' student is fetched from the database. Example: if the student's highest Visit_No is 4, the
    ''' record gets 5 and 5 is returned. A record that already has a number returns 0. Last_Changed
    ''' is stamped in both cases.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Log) As Integer
        Dim rtnVal As Integer = 0
        If rec.Visit_No < 1 Then
            rtnVal = Get_Next_Key(rec.Student_Key)
            rec.Visit_No = CShort(rtnVal)
        End If
        rec.Last_Changed = DateTime.Now
        Return rtnVal
    End Function

    ''' <summary>
    ''' A nextKy of 0 falls back to the database lookup above. Otherwise the given number is used
    ''' without any database query, but only when the record has no visit number yet.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Log, nextKy As Integer) As Integer
        Dim rtnVal As Integer = 0
        If nextKy = 0 Then
            rtnVal = AssureKeyIsSet(rec)
        Else
            If rec.Visit_No < 1 Then
                rec.Visit_No = CShort(nextKy)
                rtnVal = nextKy
            End If
            rec.Last_Changed = DateTime.Now
        End If
        Return rtnVal
    End Function

#Region " Data Update Methods"

    ''' <summary>
    ''' Returns an empty string when the collection is empty. Otherwise the student key comes from
    ''' the first item only, so all loaded items are assumed to belong to that student.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(Ky As Int32) As String
        Dim sql As New StringBuilder
        If Me.Count < 1 Then
            If Ky > 0 Then
            End If
        Else
            sql.Append("Delete From " & lclTableName)
            sql.Append(" Where Student_Key = " & Item(0).Student_Key.ToString)
            sql.Append(" And (")
            ' Example: items (visit 3, rev 0) and (visit 3, rev 1) produce "(Visit_No = 3 And
            ' Revision_No = 0) OR (Visit_No = 3 And Revision_No = 1)", with each value formatted
            ' by Prep_Fld.
            For t = 0 To Me.Count - 1
                If t > 0 Then sql.Append(" OR ")
                sql.Append("(Visit_No = " & Prep_Fld(Item(t).Visit_No))
                sql.Append(" And Revision_No = " & Prep_Fld(Item(t).Revision_No) & ")")
            Next
            sql.Append(")")
        End If
        Return sql.ToString
    End Function

    ''' <summary>
    ''' Copies field values one by one into an existing target, so to_item must already be an
    ''' instance. Key fields are copied too, so the target takes the source's identity.
    ''' </summary>
    Public Shared Sub Copy(ByRef from_item As Visit_Log, ByRef to_item As Visit_Log)
        With to_item
            .Student_Key = from_item.Student_Key
            .Visit_No = from_item.Visit_No
            .Revision_No = from_item.Revision_No
            .Visit_Type = from_item.Visit_Type
            .On_Going = from_item.On_Going
            .Visit_Date = from_item.Visit_Date
            .Time_In = from_item.Time_In
            .Time_Out = from_item.Time_Out
            .Admitted_By = from_item.Admitted_By
            .ReleaseTo = from_item.ReleaseTo
            .Student_Explanation = from_item.Student_Explanation
            .Pain_Level_In = from_item.Pain_Level_In
            .Pain_Level_Out = from_item.Pain_Level_Out
            .Temperature = from_item.Temperature
            .Notes = from_item.Notes
            .Last_Changed = from_item.Last_Changed
            .SentFrom = from_item.SentFrom
            .Contacted = from_item.Contacted
            .School_No = from_item.School_No
            .ShortDescrip = from_item.ShortDescrip
            .VisitResult = from_item.VisitResult
            .Recorded_By = from_item.Recorded_By

        End With
    End Sub

    ''' <summary>
    ''' Exposes the base collection's count under the name used throughout this class.
    ''' </summary>
    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' String key arguments are not used as values. The visit number becomes 9999 and the revision
    ''' is passed through to the main delete.
    ''' </summary>
    Public Overrides Sub DB_Delete(dbTyp As Int16, key1 As Int32, key2 As String, key3 As Int32)
        DB_Delete(dbTyp, key1, 9999, key3)
    End Sub

    ''' <summary>
    ''' A string revision becomes -1, which the main delete treats as "all revisions" of the given
    ''' visit.
    ''' </summary>
    Public Overrides Sub DB_Delete(dbTyp As Int16, key1 As Int32, key2 As Int32, key3 As String)
        DB_Delete(dbTyp, key1, key2, -1)
    End Sub

    ''' <summary>
    ''' With both keys given as strings, the delete targets visit number 9999 with every revision.
    ''' </summary>
    Public Overrides Sub DB_Delete(dbTyp As Int16, key1 As Int32, key2 As String, key3 As String)
        DB_Delete(dbTyp, key1, 9999, -1)
    End Sub

    ''' <summary>
    ''' Builds one WHERE clause and runs it against the log table and then each visit sub table. The
    ''' main log rows are deleted first.
    ''' </summary>
    Public Overrides Sub DB_Delete(dbTyp As Int16, student_ky As Int32, num As Int32, rev_no As Int32)
        Try
            Dim sql As String = "DELETE FROM " & lclTableName
            sql &= " WHERE Student_Key = " & student_ky.ToString
            ' A num of 0 or less deletes every visit of the student. A rev_no below 0 deletes
            ' every revision of the given visit.
            If num > 0 Then
                sql &= " AND Visit_No = " & num.ToString
                If rev_no >= 0 Then sql &= " AND Revision_No = " & rev_no.ToString
            End If
            DB_Delete_Sub(dbTyp, sql, student_ky, num, rev_no)
            'delete in subtables: check version#
            Dim sql2 = sql.Replace(lclTableName, "Visit_Meds")
            ' The sub tables are reached by swapping only the table name in the finished
            ' statement. This relies on each of them having Student_Key, Visit_No and Revision_No
            ' columns.
            DB_Delete_Sub(dbTyp, sql2, student_ky, num, rev_no)
            sql2 = sql.Replace(lclTableName, "Visit_Procs")
            DB_Delete_Sub(dbTyp, sql2, student_ky, num, rev_no)
            sql2 = sql.Replace(lclTableName, "Visit_Special")
            DB_Delete_Sub(dbTyp, sql2, student_ky, num, rev_no)
            ' The Visit_ImpAssess table is only touched when the database version number is 44000
            ' or higher.
            If _DB_VersionNo >= 44000 Then
                sql2 = sql.Replace(lclTableName, "Visit_ImpAssess")
                DB_Delete_Sub(dbTyp, sql2, student_ky, num, rev_no)
            End If
        Catch ex As Exception
            ' The handler chooses whether the error propagates. When it returns False, the
            ' remaining sub table deletes are skipped silently.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowMsgRethrow, 235123,
                                         "Error deleting records from database.", ex, "No remedy is available.",
                                         lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
    End Sub


    Public Overrides Sub DB_Add_SubTables(dbTyp As Int16, ByRef rec As Visit_Log)

    End Sub

    Public Overrides Sub DB_Update_SubTables(dbTyp As Int16, ByRef rec As Visit_Log)

    End Sub

#End Region

#Region " Public Methods"


    ''' <summary>
    ''' Linear search of the loaded items for an exact student, visit and revision match. Returns
    ''' the first match's index, or -1 when there is none.
    ''' </summary>
    Public Function Get_Index(student_ky As Int32, num As Int16, rev_no As Int16) As Integer
        Dim t, rtnVal As Integer : rtnVal = -1
        For t = 0 To Count() - 1
            With Item(t)
                If .Student_Key = student_ky AndAlso
            .Visit_No = num AndAlso .Revision_No = rev_no Then
                    rtnVal = t : Exit For
                End If
            End With
        Next
        Return rtnVal
    End Function

    ''' <summary>
    ''' Defaults: num 0 means all visits, rev_no 0 means all revisions, dbtyp -1 means the global
    ''' database type, and only the highest revision of each visit is loaded.
    ''' </summary>
    Public Function Get_Log(student_ky As Int32) As Int32
        Return Get_Log(student_ky, 0, 0, -1, True)
    End Function

    Public Function Get_Log(student_ky As Int32, num As Int16) As Int32
        Return Get_Log(student_ky, num, 0, -1, True)
    End Function

    Public Function Get_Log(student_ky As Int32, num As Int16, rev_no As Int16) As Int32
        Return Get_Log(student_ky, num, rev_no, -1, True)
    End Function
    Public Function Get_Log(student_ky As Int32, num As Int16, rev_no As Int16, dbtyp As Int16) As Int32
        Return Get_Log(student_ky, num, rev_no, dbtyp, True)
    End Function

    ''' <summary>
    ''' Clears the collection and reloads it from the database, returning Load_col's result.
    ''' </summary>
    Public Function Get_Log(student_ky As Int32, num As Int16, rev_no As Int16, dbtyp As Int16,
                            HiRevNo_only As Boolean) As Int32
        If dbtyp = -1 Then dbtyp = NA_Globals.DBType
        Me.Clear()
        ' Each column name starts with a bare "." placeholder, so the later Replace can qualify it
        ' with the view alias or strip it. Integer ToString gives no decimal point, so only the
        ' placeholders contain dots.
        Dim hld As String = ".Student_Key = " & student_ky.ToString
        If num > 0 Then
            hld &= " AND .Visit_No = " & num.ToString
            ' The revision filter needs rev_no above 0, so revision 0 cannot be chosen alone. A
            ' value of 0 means all revisions here, while in Get_Meds -1 has that meaning.
            If rev_no > 0 Then hld &= " AND .Revision_No = " & rev_no.ToString
        End If
        Dim sql As String
        ' The view supplies the highest revision per student and visit, and the join returns the
        ' Visit_Log row for each. Load_col receives a full SELECT in this branch, but only a
        ' filter with ordering in the other.
        If HiRevNo_only Then
            sql = "SELECT vVL.* FROM vwHighest_RevNo as vHR (Nolock)"
            sql &= " Left Join Visit_Log as vVL (Nolock)"
            sql &= " On vHR.Stud_Key = vVL.Student_Key"
            sql &= " And vHR.Vst_No = vVL.Visit_No"
            sql &= " And vHR.Rev_No = vVL.Revision_No"
            ' Example: student 12, visit 3 gives ".Student_Key = 12 AND .Visit_No = 3", which
            ' becomes "vVL.Student_Key = 12 AND vVL.Visit_No = 3".
            hld = Replace(hld, ".", "vVL.",,, CompareMethod.Text)
            hld = sql & " Where " & hld
            hld &= " Order By vVL.Visit_Date desc, vVL.Visit_No desc"
        Else
            hld = Replace(hld, ".", "",,, CompareMethod.Text)
            hld &= " Order By Visit_Date desc, Visit_No desc, Revision_No desc"
        End If

        ' TableName is forced to Visit_Log for the load and put back afterwards.
        Dim tmp As String = TableName
        TableName = "Visit_Log"
        FetchTime = DateTime.Now
        Dim rtnVal As Int32 = Load_col(hld, dbtyp)
        TableName = tmp
        Return rtnVal
    End Function

    ''' <summary>
    ''' Returns one more than the student's highest Visit_No, or 1 when the student has no visits or
    ''' the maximum is null.
    ''' </summary>
    Public Function Get_Next_Key(ByRef stud_ky As Int32) As Int16
        Dim rtnVal As Int16 = 1
        Dim sql As String
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            sql = "SELECT max(Visit_No) AS MaxNo"
            sql &= " FROM Visit_Log (Nolock)"
            sql &= " WHERE Student_Key = " & stud_ky.ToString
            dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, sql)
            If dr.HasRows AndAlso dr.Read AndAlso Not IsDBNull(CatchNullS(dr, 0)) Then
                ' A maximum of 32767 overflows Int16 in this conversion. The Catch path then sets
                ' 1 and passes the error to the handler.
                rtnVal = CType(CatchNullS(dr, 0) + 1, Int16)
                If rtnVal < 1 Then rtnVal = 1
            End If
        Catch ex As Exception
            rtnVal = 1
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowMsgRethrow, 235124,
                                      "Error determining next Medications key.", ex, "No remedy is available.",
                                      lclClsName & ":Get_Next_Key")
            If rethrow Then Throw
        Finally
            ' Runs on success and on failure, so the reader is closed even when an exception is
            ' rethrown.
            DB_Access.CloseDataReader(dr)
        End Try
        Return rtnVal
    End Function


    ''' <summary>
    ''' A record is valid only when it has a student key and visit number above 0 and a revision
    ''' number of 0 or more.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As Visit_Log) As Boolean
        Return rec.Student_Key > 0 AndAlso rec.Visit_No > 0 AndAlso rec.Revision_No > -1
    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As Visit_Log)

    End Sub

#End Region

End Class
''' <summary>
''' One medication row of a visit revision. Its values are filled from a data reader or from
''' delimited text, and it produces its own UPDATE clauses.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_Med
    Implements IdbTable

    ''' <summary>
    ''' A value of -1 in a key field means the field is not set yet. Revision_No and Med_Time
    ''' default to 0 instead.
    ''' </summary>
    Private lclStudent_Key As Int32 = -1
    Private lclVisit_No As Int16 = -1
    Private lclRevision_No As Int16 = 0
    Private lclMed_Key As Int16 = -1
    Private lclMed_No As Int32 = -1
    Private lclMed_Time As Int16 = 0
    ''' <summary>
    ''' String fields start empty rather than Nothing, so the Text and update builders can format
    ''' them straight away.
    ''' </summary>
    Private lclStrength As String = ""
    Private lclDosage As String = ""
    Private lclAdminister_By As String = ""
    Private lclSpec_Code As String = ""
    Private lclInterventions As String = ""
    Private lclNotes As String = ""
    Private lclInstructions As String = ""

#Region " Data Properties"
    Public Property Student_Key As Int32
        Get
            Return lclStudent_Key
        End Get
        Set(value As Int32)
            If IsDBNull(value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property

    Public Property Visit_No As Int16
        Get
            Return lclVisit_No
        End Get
        Set(value As Int16)
            If IsDBNull(value) Then
                lclVisit_No = -1
            Else
                lclVisit_No = value
            End If
        End Set
    End Property

    Public Property Revision_No As Int16
        Get
            Return lclRevision_No
        End Get
        Set(value As Int16)
            If IsDBNull(value) Then
                lclRevision_No = 0
            Else
                lclRevision_No = value
            End If
        End Set
    End Property

    Public Property Med_Key As Int16
        Get
            Return lclMed_Key
        End Get
        Set(value As Int16)
            If IsDBNull(value) Then
                lclMed_Key = -1
            Else
                lclMed_Key = value
            End If
        End Set
    End Property

    Public Property Med_No As Int32
        Get
            Return lclMed_No
        End Get
        Set(value As Int32)
            If IsDBNull(value) Then
                lclMed_No = -1
            Else
                lclMed_No = value
            End If
        End Set
    End Property

    Public Property Med_Time As Int16
        Get
            Return lclMed_Time
        End Get
        Set(value As Int16)
            If IsDBNull(value) Then
                lclMed_Time = 0
            Else
                lclMed_Time = value
            End If
        End Set
    End Property

    Public Property Strength As String
        Get
            Return lclStrength
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclStrength = ""
            Else
                ' Each string setter trims the value and then cuts it to a fixed length: 16 for
                ' Strength and Dosage, 3 for Administer_By, 64 for Spec_Code, 7900 for
                ' Interventions, 1024 for Notes and 2047 for Instructions. Example: "  250 mg  "
                ' is stored as "250 mg".
                value = value.Trim
                If value.Length > 16 Then value = value.Substring(0, 16)
                lclStrength = value
            End If
        End Set
    End Property

    Public Property Dosage As String
        Get
            Return lclDosage
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclDosage = ""
            Else
                value = value.Trim
                If value.Length > 16 Then value = value.Substring(0, 16)
                lclDosage = value
            End If
        End Set
    End Property

    Public Property Administer_By As String
        Get
            Return lclAdminister_By
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclAdminister_By = ""
            Else
                value = value.Trim
                If value.Length > 3 Then value = value.Substring(0, 3)
                lclAdminister_By = value
            End If
        End Set
    End Property

    Public Property Spec_Code As String
        Get
            Return lclSpec_Code
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclSpec_Code = ""
            Else
                value = value.Trim
                If value.Length > 64 Then value = value.Substring(0, 64)
                lclSpec_Code = value
            End If
        End Set
    End Property

    Public Property Interventions As String
        Get
            Return lclInterventions
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclInterventions = ""
            Else
                value = value.Trim
                If value.Length > 7900 Then value = value.Substring(0, 7900)
                lclInterventions = value
            End If
        End Set
    End Property

    Public Property Notes As String
        Get
            Return lclNotes
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNotes = ""
            Else
                value = value.Trim
                If value.Length > 1024 Then value = value.Substring(0, 1024)
                lclNotes = value
            End If
        End Set
    End Property

    Public Property Instructions As String
        Get
            Return lclInstructions
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclInstructions = ""
            Else
                value = value.Trim
                If value.Length > 2047 Then value = value.Substring(0, 2047)
                lclInstructions = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter writes all thirteen fields in column order, each formatted by Prep_Fld. The
    ''' setter reads the same layout back.
    ''' </summary>
    Public Property Text(delim As String) As String
        Get
            Dim sql As New StringBuilder
            Dim d As String  'delimiter
            ' A comma delimiter is written as ", " for readability. A space after each comma is
            ' not part of the split character.
            If delim = "," Then
                d = delim & " " 'ease in reading.
            Else
                d = delim
            End If
            sql.Append(Prep_Fld(Me.Student_Key))
            sql.Append(d & Prep_Fld(Me.Visit_No))
            sql.Append(d & Prep_Fld(Me.Revision_No))
            sql.Append(d & Prep_Fld(Me.Med_Key))
            sql.Append(d & Prep_Fld(Me.Med_No))
            sql.Append(d & Prep_Fld(Me.Med_Time))
            sql.Append(d & Prep_Fld(Me.Strength))
            sql.Append(d & Prep_Fld(Me.Dosage))
            sql.Append(d & Prep_Fld(Me.Administer_By))
            sql.Append(d & Prep_Fld(Me.Spec_Code))
            sql.Append(d & Prep_Fld(Me.Interventions))
            sql.Append(d & Prep_Fld(Me.Notes))
            sql.Append(d & Prep_Fld(Me.Instructions))
            Return sql.ToString
        End Get

        Set(Value As String)
            ' Convert.ToChar needs delim to be exactly one character.
            Dim ar() As String = Value.Split(New Char() {Convert.ToChar(delim)})
            ' GetUpperBound is the count minus one, so 11 means 12 pieces (no Instructions) and 12
            ' means 13 pieces. Any other count leaves the record untouched without an error.
            Dim nbrItems As Integer = ar.GetUpperBound(0)
            If nbrItems <> 11 AndAlso nbrItems <> 12 Then Exit Property
            Me.Student_Key = UnPrep_FldI(ar(0))
            Me.Visit_No = UnPrep_FldS(ar(1))
            Me.Revision_No = UnPrep_FldS(ar(2))
            Me.Med_Key = UnPrep_FldS(ar(3))
            Me.Med_No = UnPrep_FldI(ar(4))
            Me.Med_Time = UnPrep_FldS(ar(5))
            Me.Strength = UnPrep_FldC(ar(6))
            Me.Dosage = UnPrep_FldC(ar(7))
            Me.Administer_By = UnPrep_FldC(ar(8))
            Me.Spec_Code = UnPrep_FldC(ar(9))
            Me.Interventions = UnPrep_FldC(ar(10))
            Me.Notes = UnPrep_FldC(ar(11))
            ' The 12-piece layout has no Instructions field, so it is cleared rather than left at
            ' its old value.
            If nbrItems = 11 Then
                Me.Instructions = ""
            Else
                Me.Instructions = UnPrep_FldC(ar(12))
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns only the " SET ... WHERE ..." part of the statement. The caller supplies "UPDATE"
    ''' and the table name. The five key columns identify the row and are never changed by it.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sql As New StringBuilder
        sql.Append(" SET Med_Time = " & Prep_Fld(Med_Time))
        sql.Append(", Strength = " & Prep_Fld(Strength))
        sql.Append(", Dosage = " & Prep_Fld(Dosage))
        sql.Append(", Administer_By = " & Prep_Fld(Administer_By))
        sql.Append(", Spec_Code = " & Prep_Fld(Spec_Code))
        sql.Append(", Interventions = " & Prep_Fld(Interventions))
        sql.Append(", Notes = " & Prep_Fld(Notes))
        sql.Append(", Instructions = " & Prep_Fld(Instructions))
        sql.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        sql.Append(" AND Visit_No = " & Prep_Fld(Visit_No))
        sql.Append(" AND Revision_No = " & Prep_Fld(Revision_No))
        sql.Append(" AND Med_Key = " & Prep_Fld(Med_Key))
        sql.Append(" AND Med_No = " & Prep_Fld(Med_No))

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Reads columns by position 0 to 12 in the same order as Text. A result set with only twelve
    ''' columns leaves Instructions at its current value.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL

        Student_Key = CatchNullI(dr, 0)
        Visit_No = CatchNullS(dr, 1)
        Revision_No = CatchNullS(dr, 2)
        Med_Key = CatchNullS(dr, 3)
        Med_No = CatchNullI(dr, 4)
        Med_Time = CatchNullS(dr, 5)
        Strength = CatchNullC(dr, 6)
        Dosage = CatchNullC(dr, 7)
        Administer_By = CatchNullC(dr, 8)
        Spec_Code = CatchNullC(dr, 9)
        Interventions = CatchNullC(dr, 10)
        Notes = CatchNullC(dr, 11)
        If dr.FieldCount > 12 Then
            Instructions = CatchNullC(dr, 12)
        End If
    End Sub

    Public Sub GetSubData(dbTyp As Int16) Implements IdbTable.GetSubData

    End Sub

End Class
''' <summary>
''' Collection of Visit_Med records stored in the Visit_Meds table. It is loaded and deleted by the
''' same key hierarchy as the visit log, extended by Med_Key and Med_No.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_Meds
    Inherits GenericDBTable(Of Visit_Med)
    Private rethrow As Boolean

    ''' <summary>
    ''' Stored and returned through Modified only. No shown method sets it.
    ''' </summary>
    Private changed As Boolean
#Region "Constants"
    Dim lclClsName, lclTableName, lclObjType, lclDfltSortOrder As String,
        lclNeedKey, lclMirror, lclIgnoreInvalidRecs As Boolean

#End Region

    Public Sub New()
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror,
                          lclIgnoreInvalidRecs)
    End Sub

    ''' <summary>
    ''' NeedKey is False and both AssureKeyIsSet overloads return -1, so medication keys are never
    ''' generated here and must be set by the caller.
    ''' </summary>
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
                          ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean,
                          ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "Visit_Meds"
        TableName = "Visit_Meds"
        ObjType = "Visit_Med"
        DfltSortOrder = "Student_Key, Visit_No desc, Revision_No desc, Med_Key, Med_No"
        NeedKey = False
        IgnoreInvalidRecs = True
    End Sub

    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Med) As Integer
        Return -1
    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Med, nextKy As Integer) As Integer
        Return -1
    End Function

#Region " Data Update Methods"

    ''' <summary>
    ''' Same shape as the visit log delete. It filters by visit and revision pairs only, so every
    ''' medication of each listed visit revision is removed, not only the loaded rows.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(Ky As Int32) As String
        Dim sql As New StringBuilder
        If Me.Count < 1 Then
            If Ky > 0 Then
            End If
        Else
            sql.Append("Delete From " & lclTableName)
            sql.Append(" Where Student_Key = " & Item(0).Student_Key.ToString)
            sql.Append(" And (")
            For t = 0 To Me.Count - 1
                If t > 0 Then sql.Append(" OR ")
                sql.Append("(Visit_No = " & Prep_Fld(Item(t).Visit_No))
                sql.Append(" And Revision_No = " & Prep_Fld(Item(t).Revision_No) & ")")
            Next
            sql.Append(")")
        End If
        Return sql.ToString
    End Function

    ''' <summary>
    ''' The target must already exist. Only value fields are copied, so no references are shared
    ''' between the two records.
    ''' </summary>
    Public Shared Sub Copy(ByRef from_item As Visit_Med, ByRef to_item As Visit_Med)
        'NOTE: Do not copy an object reference here: just text, ints, etc.
        With to_item
            .Student_Key = from_item.Student_Key
            .Visit_No = from_item.Visit_No
            .Revision_No = from_item.Revision_No
            .Med_Key = from_item.Med_Key
            .Med_No = from_item.Med_No
            .Med_Time = from_item.Med_Time
            .Strength = from_item.Strength
            .Dosage = from_item.Dosage
            .Administer_By = from_item.Administer_By
            .Spec_Code = from_item.Spec_Code
            .Interventions = from_item.Interventions
            .Notes = from_item.Notes
            .Instructions = from_item.Instructions
        End With
    End Sub

    Public Function Count() As Integer
        Return MyBase.Count
    End Function

    ''' <summary>
    ''' A num of 0 makes the main overload ignore every lower key and delete all medication rows of
    ''' the student.
    ''' </summary>
    Public Overloads Sub DB_Delete(dbTyp As Int16, student_ky As Int32)
        DB_Delete(dbTyp, student_ky, 0, 0, 0, -1)
    End Sub

    Public Overloads Sub DB_Delete(dbTyp As Int16, student_ky As Int32, num As Int16)
        ' Passing rev_no -1 deletes every revision of the visit.
        DB_Delete(dbTyp, student_ky, num, -1, 0, -1)
    End Sub

    Public Overloads Sub DB_Delete(dbTyp As Int16, student_ky As Int32, num As Int16, rev_no As Int16)
        DB_Delete(dbTyp, student_ky, num, rev_no, 0, -1)
    End Sub

    Public Overloads Sub DB_Delete(dbTyp As Int16, student_ky As Int32, num As Int16, rev_no As Int16,
                                   medky As Int16)
        DB_Delete(dbTyp, student_ky, num, rev_no, medky, -1)
    End Sub

    ''' <summary>
    ''' Each key only narrows the delete when every higher key was given. Example: (student 5, visit
    ''' 2, rev -1, medky 3) stops at Visit_No, so all revisions and all meds of visit 2 are deleted
    ''' and medky is ignored.
    ''' </summary>
    Public Overloads Sub DB_Delete(dbTyp As Int16, student_ky As Int32, num As Int16, rev_no As Int16,
                                   medky As Int16, medno As Int32)
        Dim sql As String
        Dim rc As Int32 = 0
        Try
            ' A dbTyp of -1 selects the global database type.
            If dbTyp = -1 Then dbTyp = NA_Globals.DBType
            sql = "DELETE FROM " & lclTableName
            sql &= " WHERE Student_Key = " & student_ky.ToString
            If num > 0 Then
                sql &= " AND Visit_No = " & num.ToString
                If rev_no > -1 Then
                    sql &= " AND Revision_No = " & rev_no.ToString
                    If medky > 0 Then
                        sql &= " AND Med_Key = " & medky.ToString
                        If medno > -1 Then sql &= " AND Med_No = " & medno.ToString
                    End If
                End If
            End If
            DB_Access.Run_SQL_Cmd(dbTyp, sql, rc)
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowMsgRethrow, 235122,
                                                "Error deleting records from database.", ex,
                                                "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
    End Sub


    Public Overrides Sub DB_Add_SubTables(dbTyp As Int16, ByRef rec As Visit_Med)

    End Sub

    Public Overrides Sub DB_Update_SubTables(dbTyp As Int16, ByRef rec As Visit_Med)

    End Sub

#End Region

#Region " Public Methods"


    Public Function Get_Index(student_ky As Int32, num As Int16, rev_no As Int16) As Integer
        Return Get_Index(student_ky, num, rev_no, -1, -1)
    End Function

    Public Function Get_Index(student_ky As Int32, num As Int16, rev_no As Int16, medKey As Int16) As Integer
        Return Get_Index(student_ky, num, rev_no, medKey, -1)
    End Function

    ''' <summary>
    ''' Matches student, visit and revision first. medKey is checked only when it is above -1, and
    ''' medNo only when medKey was also given. Returns the first matching index, or -1.
    ''' </summary>
    Public Function Get_Index(student_ky As Int32, num As Int16, rev_no As Int16, medKey As Int16,
                              medNo As Int32) As Integer
        Dim t As Integer
        Dim rtnVal As Int16 = -1
        Try
            For t = 0 To Count() - 1
                With Item(t)
                    If .Student_Key = student_ky AndAlso
                    .Visit_No = num AndAlso .Revision_No = rev_no Then
                        If medKey > -1 Then
                            If .Med_Key <> medKey Then Continue For
                            If medNo > -1 Then
                                If .Med_No <> medNo Then
                                    Continue For
                                Else
                                    rtnVal = CShort(t) : Exit For
                                End If
                            Else
                                rtnVal = CShort(t) : Exit For
                            End If
                        Else
                            rtnVal = CShort(t) : Exit For
                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowMsgRethrow, 235139,
                                                "Error deleting records from database.", ex,
                                                "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
        Return rtnVal
    End Function

    ''' <summary>
    ''' Defaults: num 0 means all visits, and rev_no -1 (not 0) means all revisions. Med_ky 0 and
    ''' Med_No -1 mean all medications.
    ''' </summary>
    Public Function Get_Meds(student_ky As Int32) As Int32
        Return Get_Meds(student_ky, 0, -1, 0, -1, -1)
    End Function

    Public Function Get_Meds(student_ky As Int32, num As Int16) As Int32
        Return Get_Meds(student_ky, num, -1, 0, -1, -1)
    End Function

    Public Function Get_Meds(student_ky As Int32, num As Int16, rev_no As Int16) As Int32
        Return Get_Meds(student_ky, num, rev_no, 0, -1, -1)
    End Function

    Public Function Get_Meds(student_ky As Int32, num As Int16, rev_no As Int16, med_ky As Int16) As Int32
        Return Get_Meds(student_ky, num, rev_no, med_ky, -1, -1)
    End Function

    Public Function Get_Meds(student_ky As Int32, num As Int16, rev_no As Int16, med_ky As Int16,
                             Med_No As Int32) As Int32
        Return Get_Meds(student_ky, num, rev_no, med_ky, Med_No, -1)
    End Function

    ''' <summary>
    ''' Clears the collection, builds a WHERE filter with the same nesting as DB_Delete, and returns
    ''' Load_col's result. No ordering is added here.
    ''' </summary>
    Public Function Get_Meds(student_ky As Int32, num As Int16, rev_no As Int16, med_ky As Int16,
                             Med_No As Int32, dbtyp As Int16) As Int32
        If dbtyp = -1 Then dbtyp = NA_Globals.DBType
        Me.Clear()
        Dim hld As String = "Student_Key = " & student_ky.ToString
        If num > 0 Then
            hld = hld & " AND Visit_No = " & num.ToString
            If rev_no > -1 Then
                hld = hld & " AND Revision_No = " & rev_no.ToString
                If med_ky > 0 Then
                    hld = hld & " AND Med_Key = " & med_ky.ToString
                    If Med_No > -1 Then
                        hld = hld & " AND Med_No = " & Med_No.ToString
                    End If
                End If
            End If
        End If

        Return Load_col(hld, dbtyp)
    End Function

    ''' <summary>
    ''' A flag for callers to record unsaved changes. Nothing in this class reads it.
    ''' </summary>
    Public Property Modified As Boolean
        Get
            Return changed
        End Get
        Set(value As Boolean)
            changed = value
        End Set
    End Property

    ''' <summary>
    ''' Same validity rule as Visit_Logs: the medication keys are not checked. IgnoreInvalidRecs is
    ''' set True for this collection.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As Visit_Med) As Boolean
        Return rec.Student_Key > 0 AndAlso rec.Visit_No > 0 AndAlso rec.Revision_No > -1
    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As Visit_Med)

    End Sub

#End Region

End Class
