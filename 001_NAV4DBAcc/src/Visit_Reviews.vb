Option Explicit On 
Option Strict On
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Collection of Visit_Review rows. The table name is singular, unlike the class name.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_Reviews
    Inherits NAV4_DBAcc.GenericDBTableWithDeletes(Of NAV4_DBAcc.Visit_Review)

    ' ================================================================================================================
    '
    '  This file contains the object class for the Visit_Reviews collection of Visit_Review objects.
    '
    ' ================================================================================================================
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
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String,
                                       ByRef DfltSortOrder As String, ByRef NeedKey As Boolean,
                                       ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "Visit_Reviews"
        ' The singular table name is also hard-coded in DB_AddRec_Vals, so the two must change
        ' together.
        TableName = "Visit_Review"   '  New table name (tables renamed as part of cleanup for NEAP functionality)
        ObjType = "Visit_Review" 'Used as part of Appointment Book
        ' Newest visit first, then newest review time.
        DfltSortOrder = "Student_Key, Visit_No desc, Date_Time desc, Review_Action"
        NeedKey = False
        IgnoreInvalidRecs = False
    End Sub

    ' ==============================================================================================================
    '   Object Procedures 
    ' ==============================================================================================================

    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Review) As Integer
        ' cant be any key set, since no key field (only the auto-increment (unused) is a key).
        Return -1
    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As Visit_Review, ByVal nextKy As Integer) As Integer
        ' cant be any key set, since no key field (only the auto-increment (unused) is a key).
        Return -1   ' since no way to determine a key 
    End Function


    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        '  Process should be driven by information about the existing records.
        '     Changed the behavior based on the results of the count for criteria.
        '     Used a criteria-based deletion to remove all rows that match for Visit No,
        '     Date_Time and Review_Action.
        Dim sb As New StringBuilder
        ' An empty collection yields an empty statement, and Ky is not used.
        If Count() = 0 Then
            If Ky > 0 Then
            End If
        Else '  Cnt > 0
            ' Student_Key comes from item 0 only. Each item adds one group matching its visit,
            ' time and action, joined by OR.
            sb.Append("Delete From " & lclTableName)
            sb.Append(" Where Student_Key = " & Me(0).Student_Key.ToString)
            sb.Append(" And (")
            For nd As Integer = 0 To Count() - 1
                If nd > 0 Then sb.Append(" OR ")
                sb.Append("(Visit_No = " & Prep_Fld(Me(nd).Visit_No))
                sb.Append(" And Date_Time = " & Prep_Fld(Me(nd).Date_Time, True))
                sb.Append(" And Review_Action = " & Prep_Fld(Me(nd).Review_Action) & ")"c)
            Next
            sb.Append(")")  ' Delete Where clause created.
        End If
        Return sb.ToString
    End Function

    Public Shadows Function Count() As Integer
        Count = MyBase.Count
    End Function

    ''' <summary>
    ''' The string key2 is dropped and the visit is passed as 0, so all of the student's reviews
    ''' are deleted.
    ''' </summary>
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As Integer)
        ' Student_Key, Visit_No, Request_No, Date_Time
        ' Shortcut default data delete approach,  calls the 'specialized' logic.       
        Me.DB_Delete(dbtyp, key1, 0, key3)  ' delete all of the visit's review actions for a single visit number.
    End Sub

    ''' <summary>
    ''' The string key3 is dropped, and key2 is kept as the visit number.
    ''' </summary>
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As Integer, ByVal key3 As String)
        ' Student_Key, Visit_No, Request_No, Date_Time,Sent...
        ' Shortcut default data delete approach,  calls the 'specialized' logic.
        Me.DB_Delete(dbtyp, key1, key2, 0)  ' delete all of the visit's review actions for a single visit number.
    End Sub

    ''' <summary>
    ''' Both string keys are dropped, so every review for the student is deleted.
    ''' </summary>
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As String)
        ' Student_Key, Visit_No, Request_No...
        ' Shortcut default data delete approach,  calls the 'specialized' logic.
        Me.DB_Delete(dbtyp, key1, 0, 0)  ' delete all of the visit's review actions for a single visit number.
    End Sub


    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, ByVal num As Integer, ByVal key3 As Integer)
        Try
            Dim delSql As String = "DELETE FROM " & lclTableName
            delSql &= " WHERE Student_Key = " & student_ky.ToString
            ' A num of 0 or less leaves out the visit filter and deletes all of the student's
            ' reviews.
            If num > 0 Then delSql &= " AND Visit_No = " & num.ToString
            DB_Delete_Sub(dbtyp, delSql, student_ky, num, key3)
        Catch ex As Exception
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.rethrw, 235014,
                                                                    "Error deleting records from database.", ex,
                                                                    "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
    End Sub

    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As Visit_Review)
    End Sub

    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As Visit_Review)
    End Sub


    ''' <summary>
    ''' Uses dbtyp -1, meaning the global database.
    ''' </summary>
    Public Sub DB_AddRec_Vals(ByVal Stud_Key As Integer, ByVal VstNo As Short,
                                ByVal DatTim As Date, ByVal Action As String,
                                  ByVal Inits As String, ByVal ForWhm As String, ByVal Reson As String, ByVal SchlNo As Short)

        ' Adds a record to the database with the indicated activities regarding the visit.

        DB_AddRec_Vals(Stud_Key, VstNo, DatTim, Action, Inits, ForWhm, Reson, SchlNo, CShort(-1))

    End Sub

    Public Sub DB_AddRec_Vals(ByVal Stud_Key As Integer, ByVal VstNo As Short, ByVal DatTim As Date,
                               ByVal Action As String, ByVal Inits As String, ByVal ForWhm As String, ByVal Reson As String,
                                ByVal SchlNo As Short, ByVal dbtyp As Short)

        ' Adds a record to the database with the indicated activities regarding the visit.

        Dim sc As String
        ' The duplicate check uses the four identity columns. When a matching row exists, the
        ' call does nothing, and NurseInitials, ForWhom, Reason and School_No are not updated.
        sc = "Student_Key = " & Prep_Fld(Stud_Key)
        sc &= " And Visit_No = " & Prep_Fld(VstNo)
        sc &= " And Date_Time = " & Prep_Fld(DatTim, True)
        sc &= " And Review_Action = " & Prep_Fld(Action)

        ' The existence check runs against the passed dbtyp, or NA_Globals.DBType when it is -1.
        Dim chkTyp As Short = dbtyp
        If chkTyp = -1 Then chkTyp = NA_Globals.DBType
        If Not DB_Access.RowsExist(chkTyp, "Visit_Review", sc) Then
            ' add the record to the DB
            Dim rec As New Visit_Review
            With rec
                .Student_Key = Stud_Key
                .Visit_No = VstNo
                .Date_Time = DatTim
                .Review_Action = Action
                .NurseInitials = Inits
                .ForWhom = ForWhm
                .Reason = Reson
                .School_No = SchlNo
                DB_AddRec(rec, dbtyp)
            End With
        End If
    End Sub

    Public Function Get_Revs(ByVal student_ky As Integer) As Integer
        Return Get_Revs(student_ky, CShort(0), CShort(-1))
    End Function

    Public Function Get_Revs(ByVal student_ky As Integer, ByVal num As Short) As Integer
        Return Get_Revs(student_ky, num, CShort(-1))
    End Function

    Public Function Get_Revs(ByVal student_ky As Integer, ByVal num As Short, ByVal dbtyp As Short) As Integer
        If dbtyp = -1 Then dbtyp = NA_Globals.DBType
        ' Clears first, so the loaded rows replace the collection's contents.
        Clear()
        '  create SQL Select command
        Dim nm As String = "Student_Key = " & student_ky.ToString
        ' A num of 0 loads reviews for every visit of the student.
        If num > 0 Then  ' 0 is an invalid visit_no.
            nm &= " AND Visit_No = " & num.ToString
        End If
        Return MyBase.Load_col(nm, dbtyp)

    End Function


    ''' <summary>
    ''' Only a Visit_No of exactly 0 is rejected. Rows dated on or before 3 January 1900 are
    ''' rejected, and the default of Now always passes.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As Visit_Review) As Boolean
        ' The visit number "-1" tells us that the visit number has never been assigned.
        '   It is vastly different from a visit table that has a 0 visit number!
        RecordIsValid = (rec.Review_Action.Trim.Length > 0 AndAlso
            rec.Student_Key > 0 AndAlso
            rec.Visit_No <> 0 AndAlso
            rec.Date_Time > New DateTime(1900, 1, 3) _
                                                          )
        ' No need to check result, as the nulls are fine for some of the missing parts...
    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As Visit_Review)
    End Sub
End Class
