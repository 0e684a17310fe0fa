' Keeps an ordered list of AlertNote objects for one student, loaded through the inherited
' Load_col and written back by delete statements. The constructor passes its own fields to
' InitLocalVars, which fills in the class, table and object names and the default sort. Records
' carry a composite key that callers must set, so the key-generation overrides do nothing.
' Lookups, the confidentiality check and the highest sequence number are all linear scans over the
' loaded items.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Text

''' <summary>
''' AlertNotes is a Collection of AlertNote class objects.
''' AlertNotes is a class that is made up of 0 to n number of AlertNote objects
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class AlertNotes
    Inherits GenericDBTable(Of AlertNote)

    Dim rethrow As Boolean
    ''' <summary>
    ''' These fields are filled through the ByRef parameters of InitLocalVars when the object is
    ''' constructed.
    ''' </summary>
    Dim lclClsName As String
    Dim lclTableName As String
    Dim lclObjType As String
    Dim lclDfltSortOrder As String
    Dim lclNeedKey As Boolean
    Dim lclMirror As Boolean
    Dim lclIgnoreInvalidRecs As Boolean

    Public Sub New()
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub

    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String,
                              ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "AlertNotes"
        TableName = "AlertNotes"
        ObjType = "AlertNote"
        ' Notes sort by student, then alert, then entry date, rather than by Seq_No.
        DfltSortOrder = "Student_Key, Alert_No, DateOfEntry"

        NeedKey = False
        IgnoreInvalidRecs = False
    End Sub

    ''' <summary>
    ''' An empty list returns False. Otherwise the scan stops at the first note that is not
    ''' confidential, so True means every note is confidential.
    ''' </summary>
    Public Function areAllConfidential() As Boolean


        If MyBase.Count = 0S Then
            Return False
        Else
            Dim i As Integer  'Explictly Use Int32 for For Loop Counter
            For i = 0I To MyBase.Count - 1S
                If Not MyBase.Item(i).Confidential Then
                    Return False
                End If
            Next i
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns -1 and leaves rec unchanged, because this table's key is composite and set by the
    ''' caller (NeedKey is False).
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As AlertNote) As Integer

        Return -1S

    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As AlertNote, ByVal nextKy As Integer) As Integer

        Return -1S

    End Function

    ''' <summary>
    ''' When the list is empty and Ky &gt; 0, the delete targets that student with Alert_No -999.
    ''' When the list is empty and Ky &lt;= 0, an empty string is returned. Otherwise Ky is ignored.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String

        Dim sb As New StringBuilder
        Dim i As Integer

        If MyBase.Count = 0S Then
            If Ky > 0 Then
                sb.Append("Delete From " & lclTableName)
                sb.Append(" Where Student_Key = " & Ky.ToString)
                sb.Append(" And Alert_No = " & GenDB.Prep_Fld(-999S))
            End If
        Else
            ' Deletes rows for the first item's student and alert whose Seq_No is not in the list;
            ' for example, items with Seq_No 1 and 3 give "Not ( Seq_No = 1 OR  Seq_No = 3)",
            ' removing a stored row with Seq_No 2. All items are assumed to share the first item's
            ' student and alert.
            sb.Append("Delete From " & lclTableName)
            sb.Append(" Where Student_Key = " & MyBase.Item(0).Student_Key.ToString)
            sb.Append(" And Alert_No = " & GenDB.Prep_Fld(MyBase.Item(0).Alert_No))
            sb.Append(" And Not (")

            For i = 0I To MyBase.Count - 1S
                If i > 0 Then
                    sb.Append(" OR ")
                End If
                With MyBase.Item(i)
                    sb.Append(" Seq_No = " & GenDB.Prep_Fld(.Seq_No))
                End With
            Next
            sb.Append(")")
        End If
        Return sb.ToString

    End Function

    Public Overloads Function Count() As Integer
        Return MyBase.Count
    End Function

    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As AlertNote)


    End Sub

    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As AlertNote)

    End Sub

    ''' <summary>
    ''' Returns the index of the first match on all three key parts, or -1 if there is none.
    ''' </summary>
    Public Overloads Function Get_Index(ByVal ky As Integer, ByVal alrtNo As Short, ByVal seqNo As Short) As Integer

        Dim i As Int32  'Explictly Use Int32 for For Loop Counter

        For i = 0I To MyBase.Count - 1S
            With MyBase.Item(i)
                If ky = .Student_Key AndAlso alrtNo = .Alert_No AndAlso seqNo = .Seq_No Then
                    Return i
                End If
            End With
        Next
        Return -1S
    End Function

    ''' <summary>
    ''' Ignores Student_Key, so this overload is only meaningful when the list holds a single
    ''' student's notes.
    ''' </summary>
    Public Overloads Function Get_Index(ByVal alrtNo As Short, ByVal seqNo As Short) As Integer

        Dim i As Int32  'Explictly Use Int32 for For Loop Counter

        For i = 0I To MyBase.Count - 1S
            With MyBase.Item(i)
                If alrtNo = .Alert_No AndAlso seqNo = .Seq_No Then
                    Return i
                End If
            End With
        Next
        Return -1S
    End Function

    Public Overloads Function Get_Notes(ByVal student_ky As Integer) As Integer

        Return Get_Notes(student_ky, -1S, -1S, -1S)

    End Function

    Public Overloads Function Get_Notes(ByVal student_ky As Integer, ByVal dbtyp As Short) As Integer

        Return Get_Notes(student_ky, -1S, -1S, dbtyp)

    End Function

    Public Overloads Function Get_Notes(ByVal student_ky As Integer, ByVal Alert_no As Short, ByVal dbtyp As Short) As Integer

        Return Get_Notes(student_ky, Alert_no, -1S, dbtyp)

    End Function

    ''' <summary>
    ''' The list is cleared before loading, so earlier items are gone even if the load finds
    ''' nothing. A dbtyp of -1 falls back to the global DBType.
    ''' </summary>
    Public Overloads Function Get_Notes(ByVal student_ky As Integer, ByVal Alert_no As Short, ByVal Seq_No As Short, ByVal dbtyp As Short) As Integer

        MyBase.Clear()

        If dbtyp = -1 Then
            dbtyp = StartDB.NA_Globals.DBType
        End If

        Dim cond As String = "Student_Key = " & student_ky.ToString
        ' Alert_no filters only when it is greater than 0, and Seq_No only together with it. For
        ' example, (5, 2, 0, -1) gives "Student_Key = 5 AND Alert_no = 2 AND Seq_No = 0", but an
        ' Alert_no of 0 loads every alert for the student.
        If Alert_no > 0 Then
            cond = cond & " AND Alert_no = " & Alert_no.ToString
            If Seq_No > -1 Then
                cond = cond & " AND Seq_No = " & Seq_No.ToString
            End If
        End If
        Return Load_col(cond, dbtyp)

    End Function

    Public Function GetHighestSeq_No() As Short

        ' Starting at 0 means an empty list, or one with only negative Seq_No values, returns 0.
        Dim sh As Short = 0
        Dim i As Int32  ' introduce an Int32 for For Loop Counter
        For i = 0I To MyBase.Count - 1S
            With MyBase.Item(i)
                If sh < .Seq_No Then
                    sh = .Seq_No
                End If
            End With
        Next
        Return sh

    End Function

    Public Overrides Function RecordIsValid(ByRef rec As AlertNote) As Boolean

        With rec
            ' Requires a positive student key and non-negative alert and sequence numbers. The -1
            ' defaults of a fresh AlertNote therefore fail until all three keys are set.
            Return ((.Student_Key > 0) AndAlso (.Alert_No >= 0) AndAlso (.Seq_No >= 0))
        End With

    End Function

    ''' <summary>
    ''' Intentionally empty; this class takes no action when the connection drops.
    ''' </summary>
    Public Overrides Sub WhenConnDropped(ByRef rec As AlertNote)


    End Sub

End Class
