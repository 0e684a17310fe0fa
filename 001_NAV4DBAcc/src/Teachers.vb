Option Strict On

Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' Collection of Teacher rows. Keys are generated per school by Get_Next_Key, and deleting a
''' teacher also deletes that key's contact links.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Teachers
    Inherits GenericDBTableWithDeletes(Of Teacher)

    Private rethrow As Boolean
    Private lclClsName, lclTableName, lclObjType, lclDfltSortOrder As String
    Private lclNeedKey, lclMirror, lclIgnoreInvalidRecs As Boolean

    Public Sub New()                     ' Constructor
        'Superclass(GenericDBTable) provides the base constuctor for this class.
        Call InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey,
               lclMirror, lclIgnoreInvalidRecs)

    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
                                       ByRef ObjType As String, ByRef DfltSortOrder As String,
                                       ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
                                       ByRef IgnoreInvalidRecs As Boolean)
        'Set the values that describe this table.
        ClsName = "Teachers"
        TableName = "Teachers"
        ObjType = "Teacher"
        DfltSortOrder = "School_No, Teacher_Key"
        ' NeedKey is True, so new records get a Teacher_Key through AssureKeyIsSet.
        NeedKey = True
        Mirror = False
        IgnoreInvalidRecs = False
    End Sub

    Public Overrides Function AssureKeyIsSet(ByRef rec As Teacher) As Integer
        'Assure that the next Key value is set for a new record.
        'Returns the key value that's set...
        Dim NextKey As Integer = 0

        ' Only keys of 0 or less are replaced. A record that already has a key keeps it, and
        ' the function then returns 0.
        If rec.Teacher_Key <= 0 Then
            NextKey = Get_Next_Key()
            rec.Teacher_Key = NextKey                                  'Put it in the new record.
        End If
        ' A School_No below 1 is filled from the current school number.
        If rec.School_No < 1 Then
            rec.School_No = StartDB.School_Number
        End If
        Return NextKey

    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As Teacher, nextKy As Integer) As Integer
        'Assure that the next Key value is set for a new record.
        'If 'nextKy' has a non-blank value, use it in the new record; that way,
        'many records can be assigned the same Key.
        'Returns the key value that's set...
        Dim NextKey As Integer = 0

        ' A nextKy of 0 means fetch a new key. Any other value is used as given, so several
        ' records can share one key. The return is 0 when the record already had a key.
        If nextKy = 0 Then      'If there IS a nextKy, don't bother to get one.
            NextKey = AssureKeyIsSet(rec)
        Else
            If rec.Teacher_Key <= 0 Then
                rec.Teacher_Key = nextKy
                NextKey = nextKy
            End If
            If rec.School_No < 1 Then
                rec.School_No = StartDB.School_Number
            End If
        End If

        Return NextKey

    End Function

    Public Overrides Function BuildDeleteStatement(Ky As Integer) _
                           As String
        Dim DltStmt As New StringBuilder

        ' An empty collection yields an empty string whatever Ky is, so nothing is deleted.
        If Count() = 0 Then
            If Ky > 0 Then
            End If
        Else              'Delete all child records that are not in the collection.
            'Assume that:
            '- All items in the collection have the same parent key values.
            'That may have to change in the future if there are ever child Tables that
            '  are related to the school_No field.
            DltStmt.Append("Delete From " & lclTableName)
            ' This deletes the rows NOT in the collection: every teacher of the first item's
            ' School_No whose key is missing from the comma-separated list. Items from other
            ' schools only add their keys to the list.
            DltStmt.Append(" Where School_No = " & Me.Item(0).School_No.ToString)
            DltStmt.Append(" And Teacher_Key Not IN(")
            For Ix As Integer = 0 To Me.Count - 1
                If Ix > 0 Then
                    DltStmt.Append(", ")
                End If

                DltStmt.Append(Prep_Fld(Me.Item(Ix).Teacher_Key))
            Next
            DltStmt.Append(")")
        End If

        Return DltStmt.ToString
    End Function

    Public Function Copy() As Teachers
        'Make a copy of the Teachers table in memory.
        Dim newTeachers As New Teachers

        ' Each teacher is copied with Teacher.Copy, which also sets its Contax from
        ' Contax.Copy().
        For Ix As Integer = 0 To Count() - 1
            'Copy the Table data to the new class.
            newTeachers.Add(Me.Item(Ix).Copy())
        Next

        Return newTeachers
    End Function

    Public Function Count() As Integer
        'Return a count of records in this collection
        Count = MyBase.Count()
    End Function

    Public Overloads Overrides Sub DB_Delete(ByVal dbtyp As Short,
                                             ByVal key1 As Integer,
                                             ByVal key2 As String,
                                             ByVal key3 As Integer)
        ' Forwards with key2 set to 0, so no School_No filter is applied.
        Call DB_Delete(dbtyp, key1, 0, key3)              'This overload is not used in this class.
    End Sub

    ''' <summary>
    ''' Forwards key1 and key2 unchanged; key3 becomes 0.
    ''' </summary>
    Public Overloads Overrides Sub DB_Delete(dbtyp As Short, key1 As Integer,
                                             key2 As Integer, key3 As String)
        'This class doesn't use this version of DB_Delete.
        Call DB_Delete(dbtyp, key1, key2, 0)              'This overload is not used in this class.
    End Sub

    ''' <summary>
    ''' Both string keys become 0, so the delete covers this Teacher_Key in every school.
    ''' </summary>
    Public Overloads Overrides Sub DB_Delete(dbtyp As Short, key1 As Integer,
                                             key2 As String, key3 As String)
        'This class doesn't use this version of DB_Delete.
        Call DB_Delete(dbtyp, key1, 0, 0)              'This overload is not used in this class.
    End Sub

    Public Overloads Overrides Sub DB_Delete(ByVal dbtyp As Short,
                                             ByVal TKey As Integer,
                                             ByVal key2 As Integer,
                                             ByVal key3 As Integer)
        'Run a SQL command to delete the rows for one Teacher Key and its links.
        'If key2 is > 0, only rows for that School_No are deleted.
        Dim SQLcmd As String

        Try
            'Delete attached links.
            Dim links As New ContLinks      'Create a pointer to a ContLinks class.
            ' Links are deleted for TKey regardless of key2, before the teacher rows. A delete
            ' limited to one School_No still removes all "Teacher" links for that key.
            links.DB_Delete(dbtyp, TKey, "Teacher")

            SQLcmd = "DELETE FROM " & lclTableName
            SQLcmd += " WHERE Teacher_Key = " & TKey.ToString
            ' A key2 of 0 or less deletes the key in every school.
            If key2 > 0 Then SQLcmd += " And School_No = " & key2.ToString
            DB_Delete_Sub(dbtyp, SQLcmd, TKey, key2, key3)

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.logAndMessage, 235116,
                        "Error deleting records from database.", ex,
                        "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw                'Log & show this error.
        End Try

    End Sub

    ''' <summary>
    ''' Links are added only when there are any. DB_Update_SubTables always calls DB_Update,
    ''' even with no links.
    ''' </summary>
    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short,
                                          ByRef rec As Teacher)
        'Add the link records.
        If rec.Contax.Count() > 0 Then
            rec.Contax.DB_Add(dbtyp)
        End If

    End Sub

    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short,
                                             ByRef rec As Teacher)
        'Update the link records.
        rec.Contax.DB_Update(dbtyp)

    End Sub

    Public Function Get_Index(tkey As Integer) As Integer
        'Return the index of the record for this Teacher Key.
        'If not found, return -1
        Dim StudIx As Integer = -1

        ' The first match is returned; -1 means the key is not loaded.
        For ix As Integer = 0 To Count() - 1
            If Me.Item(ix).Teacher_Key = tkey Then
                StudIx = ix
                Exit For
            End If
        Next

        Return StudIx

    End Function

    Public Function Get_Next_Key() As Integer
        'Get the highest used Teacher_Key value for this schoolno, & return 1 higher.
        'If the table has no Teacher_Key value in the school_no range, use the
        'first key of that range.
        'Since this is a hi-volume table, these key values will all be in the
        'school_no range.
        Dim KeyNum As Integer = (StartDB.School_Number * 100000) + 90001
        Dim SQL_Stmt As String
        Dim SQL_dr As SqlDataReader = Nothing

        Try
            SQL_Stmt = "SELECT max(Teacher_Key) AS MaxNo"
            SQL_Stmt += " FROM Teachers (Nolock)"
            SQL_Stmt += " Where Teacher_Key Between " & ((StartDB.School_Number * 100000) + 90000).ToString
            SQL_Stmt += " AND " & (((StartDB.School_Number + 1) * 100000) - 1).ToString
            SQL_dr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, SQL_Stmt)
            If SQL_dr.HasRows AndAlso SQL_dr.Read Then
                If Not IsDBNull(CatchNullI(SQL_dr, 0)) Then
                    ' The next key is the highest in the range plus one, e.g. 1290050 gives
                    ' 1290051.
                    KeyNum = CatchNullI(SQL_dr, 0) + 1                    'Increment the key by 1.
                    ' A result of 1 or less falls back to the first key of the range.
                    If KeyNum <= 1 Then KeyNum = (StartDB.School_Number * 100000) + 90001
                End If
            End If
        Catch ex As Exception
            ' If the error is not rethrown, the returned key is 0, which no record accepts as valid.
            KeyNum = 0
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.logAndMessage, 235117,
                        "Error determining next Medications key.", ex,
                        "No remedy is available.", lclClsName & ":Get_Next_Key")
            If rethrow Then Throw                'Log & show this error.
        Finally
            StartDB.DB_Access.CloseDataReader(SQL_dr)
        End Try

        Return KeyNum

    End Function

    Public Function Get_Teacher(ky As Integer) As Integer
        'Load all records into 'Me' collection for one key.
        'Return the # of records loaded.
        Return Get_Teacher(ky, -1)
    End Function

    Public Function Get_Teacher(ky As Integer, dbtyp As Short) As Integer
        'Load all records into 'Me' collection for one key.
        'Return the # of records loaded.
        'If the ky is =<0, ignore it and get ALL records.
        Dim whereClause As String

        'Always erase the current table contents before reiniting.
        Clear()

        ' A key of 0 or less loads every teacher with no filter.
        If ky <= 0 Then
            whereClause = ""
        Else
            whereClause = "Teacher_Key = " & ky.ToString
        End If

        ' Unlike Get_Records in TablesUpdated, a dbtyp of -1 is passed to Load_col unchanged.
        Return Load_col(whereClause, dbtyp)

    End Function

    ''' <summary>
    ''' Searches only the loaded collection, not the database. If ky is 0 or less or not found,
    ''' a new default Teacher is returned, with key -1 and the current school number.
    ''' </summary>
    Public Function Get_Teacher_Rec(ky As Integer) As Teacher
        'Return a Teacher record with key="ky", or the default
        'Teacher record if it is not found.
        If ky > 0 Then
            For ix = 0 To Count() - 1
                If Me(ix).Teacher_Key = ky Then
                    Return Me.Item(ix)
                End If
            Next
        End If

        'Return the default Teacher record.
        Return New Teacher

    End Function

    ''' <summary>
    ''' The default -999 counts students of every school except School_No 999.
    ''' </summary>
    Public Function NumStudents(t_key As Integer) As Integer
        'Return the number of students that have this teacher.
        Return NumStudents(t_key, -999)
    End Function

    Public Function NumStudents(t_key As Integer, schlNo As Short) As Integer
        'If the SchlNo is <0, don't count students from that school.
        Dim SQL_Stmt As String, NumStud As Integer = -1
        Dim SQL_dr As SqlDataReader = Nothing

        Try
            SQL_Stmt = "SELECT Count(*) as cnt"
            SQL_Stmt += " FROM Students (Nolock)"
            SQL_Stmt += " WHERE Teacher_Key = " & t_key.ToString
            ' A negative schlNo excludes that school's students, a positive one counts only
            ' that school, and 0 counts all schools.
            If schlNo < 0 Then
                SQL_Stmt += " And School_No <> " & (-schlNo).ToString
            ElseIf schlNo > 0 Then
                SQL_Stmt += " And School_No = " & schlNo.ToString
            End If

            SQL_dr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, SQL_Stmt)
            If SQL_dr.HasRows AndAlso SQL_dr.Read Then
                If IsDBNull(CatchNullI(SQL_dr, 0)) Then
                    NumStud = 0
                Else
                    NumStud = CatchNullI(SQL_dr, 0)
                    ' Counts below 1 become 0. The result stays -1 only when an error is
                    ' handled without a rethrow.
                    If NumStud < 1 Then NumStud = 0
                End If
            End If
        Catch ex As Exception
            NumStud = -1
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.logAndMessage, 235118,
                        "Error determining # students for teacher.", ex,
                        "No remedy is available.", lclClsName & ":NumStudents")
            If rethrow Then Throw                'Log & show this error.
        Finally
            StartDB.DB_Access.CloseDataReader(SQL_dr)
        End Try

        Return NumStud

    End Function

    ''' <summary>
    ''' Both keys must be positive and the name built by FullName must be non-empty.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As Teacher) As Boolean
        'Return a boolean indicating whether or not the record "IsValid".
        Return rec.School_No > 0 AndAlso rec.Teacher_Key > 0 AndAlso rec.FullName.Length > 0

    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As Teacher)
        'There are no "global" parent tables, so when a connection is dropped
        'there isn't anything to re-query here.
        'This is just here to satisfy the MustOverride requirement.
    End Sub

End Class
