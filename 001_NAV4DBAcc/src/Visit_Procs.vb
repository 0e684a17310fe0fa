Option Explicit On 
Option Strict On
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' Collection of Visit_Proc rows for the Visit_Procs table. Rows are loaded through the base
''' Load_col with a WHERE filter.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_Procs
    Inherits NAV4_DBAcc.GenericDBTable(Of Visit_Proc)

    ' ================================================================================================================
    '
    '  This file contains the object class for the Visit_Procs collection of Visit_Proc objects.
    '
    ' ================================================================================================================

    ' ==============================================================================================================
    '   variables 
    ' ==============================================================================================================
    Private changed As Boolean
    Private rethrow As Boolean

    ' ==============================================================================================================
    '   Local Variables 
    ' ==============================================================================================================
    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

    ' ==============================================================================================================
    '   Class Procedures 
    ' ==============================================================================================================

    Public Sub New()
        ' InitLocalVars writes through its ByRef parameters. That is how lclTableName gets the
        ' table name used by the delete statements below.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String,
                                       ByRef DfltSortOrder As String, ByRef NeedKey As Boolean,
                                       ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "Visit_Procs"
        TableName = "Visit_Procs"   '  New table name (tables renamed as part of cleanup for NEAP functionality)
        ObjType = "Visit_Proc" 'Used as part of Appointment Book
        ' The newest visit and the newest revision come first within each student.
        DfltSortOrder = "Student_Key, Visit_No desc, Revision_No desc, Proc_No, Seq_No"
        NeedKey = False
        IgnoreInvalidRecs = True
    End Sub

    ' ==============================================================================================================
    '   Object Procedures 
    ' ==============================================================================================================

    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Proc) As Integer
        ' cant be any key set, since no key field (only the auto-increment (unused) is a key).
        Return -1
    End Function

    ''' <summary>
    ''' Rows have no generated key, so both overloads always return -1.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Proc, ByVal nextKy As Integer) As Integer
        ' cant be any key set, since no key field (only the auto-increment (unused) is a key).
        Return -1   ' since no way to determine a key 
    End Function

    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        '  Process should be driven by information about the existing records.
        '  Therefore, I removed the Revision_No parameter from the Delete statement,
        '     Changed the behavior based on the results of the count for criteria.
        '     Used a criteria-based deletion to remove all rows that match for Visit No
        '     and Revision No.
        Dim sb As New StringBuilder
        ' An empty collection yields an empty statement, and Ky is not used.
        If Count() = 0 Then
            If Ky > 0 Then
            End If
        Else '  Cnt > 0
            ' Deletes every row for each Visit_No/Revision_No pair held, not only the listed
            ' procedures. Student_Key is taken from item 0 only, so the collection is expected
            ' to hold one student. Example: items for visit 5 revisions 0 and 1 give two
            ' groups joined by OR.
            sb.Append("Delete From " & lclTableName)
            sb.Append(" Where Student_Key = " & Me(0).Student_Key.ToString)
            sb.Append(" And (")
            For nd As Integer = 0 To Count() - 1
                If nd > 0 Then sb.Append(" OR ")
                sb.Append("(Visit_No = " & Prep_Fld(Me(nd).Visit_No))
                sb.Append(" And Revision_No = " & Prep_Fld(Me(nd).Revision_No) & ")"c)
            Next
            sb.Append(")")  ' Delete Where clause created.
        End If
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Values pass through the setters, so trimming and length caps apply again to the copy.
    ''' </summary>
    Public Shared Sub Copy(ByRef from_item As Visit_Proc, ByRef to_item As Visit_Proc)
        ' copies a record 
        With to_item
            .Student_Key = from_item.Student_Key
            .Visit_No = from_item.Visit_No
            .Revision_No = from_item.Revision_No
            .Proc_No = from_item.Proc_No
            .Seq_No = from_item.Seq_No
            .Proc_Start = from_item.Proc_Start
            .Proc_End = from_item.Proc_End
            .Administer_By = from_item.Administer_By
            .Notes = from_item.Notes
            .Assisted = from_item.Assisted
            .Instructions = from_item.Instructions
        End With
    End Sub

    Public Shadows Function Count() As Integer
        Count = MyBase.Count
    End Function


    ''' <summary>
    ''' Omitted filters are filled with values that switch them off: num 0, procky 0, seqno -1.
    ''' </summary>
    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer)
        Me.DB_Delete(dbtyp, student_ky, CShort(0), CShort(0), CShort(0), CShort(-1))
    End Sub

    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short)
        ' rev_no is passed as -1 here, so every revision of the visit is deleted.
        Me.DB_Delete(dbtyp, student_ky, num, CShort(-1), CShort(0), CShort(-1))
    End Sub

    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short)
        Me.DB_Delete(dbtyp, student_ky, num, rev_no, CShort(0), CShort(-1))
    End Sub

    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal procky As Short)
        Me.DB_Delete(dbtyp, student_ky, num, rev_no, procky, CShort(-1))
    End Sub

    Public Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal procky As Short, ByVal seqno As Short)
        '  create SQL Delete command 
        '  create SQL Command object

        Dim rc As Integer = 0
        Dim nm As String
        Try
            ' A dbtyp of -1 means use the global NA_Globals.DBType.
            If dbtyp = -1 Then dbtyp = NA_Globals.DBType
            nm = "DELETE FROM " & lclTableName
            nm &= " WHERE Student_Key = " & student_ky.ToString
            ' Each filter applies only when every earlier one did. For example, procky is
            ' ignored when num is 0, and num 0 deletes every row for the student.
            If num > 0 Then  ' ALSO need Visit_No, can only delete 1 visit procs at a time.
                nm &= " AND Visit_No = " & num.ToString
                If rev_no > -1 Then  ' ALSO need Revision_No, only delete 1 Revision of procs at a time.
                    nm &= " AND Revision_No = " & rev_no.ToString
                    If procky > 0 Then  ' May need to uniquely identify 1 procedure for our needs...
                        nm &= " AND Proc_No = " & procky.ToString
                        If seqno > -1 Then
                            nm &= " AND Seq_No = " & seqno.ToString
                        End If
                    End If
                End If
            End If
            DB_Access.Run_SQL_Cmd(dbtyp, nm, rc)
        Catch ex As Exception
            ' When the handler says not to rethrow, the failure is swallowed and the caller
            ' gets no signal.
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.rethrw, 235156,
                                                                    "Error deleting records from database.", ex,
                                                                    "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try

    End Sub

    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As Visit_Proc)
    End Sub

    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As Visit_Proc)
    End Sub


    ''' <summary>
    ''' Passing -1 for procNo and seqNo matches on student, visit and revision alone.
    ''' </summary>
    Public Function Get_Index(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short) As Integer
        Return Get_Index(student_ky, num, rev_no, CShort(-1), CShort(-1))
    End Function

    Public Function Get_Index(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal procNo As Short) As Integer
        Return Get_Index(student_ky, num, rev_no, procNo, CShort(-1))
    End Function

    Public Function Get_Index(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal procNo As Short, ByVal seqNo As Short) As Integer
        Dim il As Integer
        ' Returns -1 when no item matches.
        Dim idx As Short = -1   ' not found
        Try
            For il = 0 To Count() - 1
                With Me(il)
                    If .Student_Key = student_ky AndAlso
                            .Visit_No = num AndAlso
                            .Revision_No = rev_no Then
                        ' Any procNo of 0 or more is matched, including 0. This differs from
                        ' Get_Procs, where 0 means all procedures.
                        If procNo > -1 Then
                            If .Proc_No <> procNo Then
                                Continue For
                            End If
                            ' With seqNo -1, the first row of that procedure in collection
                            ' order is returned.
                            If seqNo > -1 Then
                                If .Seq_No <> seqNo Then
                                    Continue For
                                End If
                                idx = CShort(il)
                                Exit For
                            Else ' Only want process not sequences      
                                idx = CShort(il)
                                Exit For
                            End If
                        Else ' Only want the visit not procedures
                            idx = CShort(il)
                            Exit For
                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.rethrw, 235157,
                                                                    "Error deleting records from database.", ex,
                                                                    "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
        Return idx
    End Function


    ''' <summary>
    ''' Defaults: num 0 for all visits, rev_no -1 for all revisions, procNo 0 for all
    ''' procedures, seqNo -1 for all sequences, dbtyp -1 for the global database.
    ''' </summary>
    Public Function Get_Procs(ByVal student_ky As Integer) As Integer
        Return Get_Procs(student_ky, CShort(0), CShort(-1), CShort(0), CShort(-1), CShort(-1))
    End Function

    Public Function Get_Procs(ByVal student_ky As Integer, ByVal num As Short) As Integer
        Return Get_Procs(student_ky, num, CShort(-1), CShort(0), CShort(-1), CShort(-1))
    End Function

    Public Function Get_Procs(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short) As Integer
        Return Get_Procs(student_ky, num, rev_no, CShort(0), CShort(-1), CShort(-1))
    End Function

    Public Function Get_Procs(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal procNo As Short) As Integer
        Return Get_Procs(student_ky, num, rev_no, procNo, CShort(-1), CShort(-1))
    End Function

    Public Function Get_Procs(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal procNo As Short, ByVal seqNo As Short) As Integer
        Return Get_Procs(student_ky, num, rev_no, procNo, seqNo, CShort(-1))
    End Function

    Public Function Get_Procs(ByVal student_ky As Integer, ByVal num As Short, ByVal rev_no As Short, ByVal procNo As Short, ByVal seqNo As Short, ByVal dbtyp As Short) As Integer

        If dbtyp = -1 Then dbtyp = NA_Globals.DBType
        ' Clears first, so the loaded rows replace whatever the collection held.
        Clear()
        '  create SQL Select command
        Dim nm As String = "Student_Key = " & student_ky.ToString
        ' Filters nest like DB_Delete: each applies only when every earlier one did.
        If num > 0 Then  ' need Visit_No, 0 for all.
            nm &= " AND Visit_No = " & num.ToString
            If rev_no > -1 Then  ' also need Revision_No, -1 for all.
                nm &= " AND Revision_No = " & rev_no.ToString
                If procNo > 0 Then  ' Proc_No, 0 for all.
                    nm &= " AND Proc_No = " & procNo.ToString
                    If seqNo > -1 Then  ' Seq_No, -1 for all.
                        nm &= " AND Seq_No = " & seqNo.ToString
                    End If
                End If
            End If
        End If
        Return MyBase.Load_col(nm, dbtyp)

    End Function

    ''' <summary>
    ''' This flag is only stored here. Nothing in this class sets it.
    ''' </summary>
    Public Property Modified() As Boolean
        Get
            Modified = changed
        End Get
        Set(ByVal value As Boolean)
            changed = value
        End Set
    End Property

    ''' <summary>
    ''' Seq_No, times and text are not checked. Revision_No 0 is allowed, but Proc_No must be at
    ''' least 1.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As Visit_Proc) As Boolean
        ' dont need to check all fields for validity, just what is appropriate.
        RecordIsValid = (rec.Student_Key > 0 AndAlso
                         rec.Visit_No > 0 AndAlso
                         rec.Revision_No > -1 AndAlso
                         rec.Proc_No > 0 _
                                                          )
        ' No need to check result, as the nulls are fine for some of the missing parts...
    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As Visit_Proc)
    End Sub
End Class
