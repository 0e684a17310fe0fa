' Holds one note attached to a student's alert, keyed by Student_Key, Alert_No and Seq_No, and
' moves it between three forms: a SqlDataReader row, a delimited text line and an UPDATE clause.
' Every way into the object goes through the property setters, so the trimming and length limits
' on NurseInitials and Notes apply however a note is loaded. FillSQL and the Text property both
' rely on the same fixed nine-field order, from Student_Key through Notes.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text
''' <summary>
''' The AlertNote Class gives one Note (Comment) regarding an Alert
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class AlertNote
    Implements NAV4_DBAcc.IdbTable

    ''' <summary>
    ''' Key fields start at -1, which RecordIsValid in AlertNotes rejects, so a note whose keys were
    ''' never assigned fails validation.
    ''' </summary>
    Dim lclStudent_Key As Integer = -1S
    Dim lclAlert_No As Short = -1S
    Dim lclSeq_No As Short = -1S
    Dim lclSchool_No As Short = -1S
    Dim lclConfidential As Boolean = False
    Dim lclNurseInitials As String = ""
    ''' <summary>
    ''' Unset entry dates default to 1/1/1900 rather than Nothing, so they always serialize as a
    ''' real date.
    ''' </summary>
    Dim lclDateOfEntry As Date = CDate("1/1/1900")
    Dim lclLast_Changed As Date = DateTime.Now
    Dim lclNotes As String = ""

    Public Property Alert_No() As Short
        Get
            Return lclAlert_No
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclAlert_No = -1S
            Else
                lclAlert_No = Value
            End If
        End Set
    End Property

    Public Property Confidential() As Boolean
        Get
            Return lclConfidential
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclConfidential = False
            Else
                lclConfidential = Value
            End If
        End Set
    End Property

    Public Property DateOfEntry() As Date
        Get
            Return lclDateOfEntry
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclDateOfEntry = CDate("1/1/1900")
            Else
                lclDateOfEntry = Value
            End If
        End Set
    End Property

    Public Property Last_Changed() As Date
        Get
            Return lclLast_Changed
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclLast_Changed = CDate("1/1/1900")
            Else
                lclLast_Changed = Value
            End If
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return lclNotes
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclNotes = ""
            Else
                ' The value is trimmed before the length check, so surrounding blanks do not count
                ' toward the 8000-character limit.
                Value = Value.Trim()
                If Value.Length > 8000 Then Value = Value.Substring(0, 8000)
                lclNotes = Value
            End If
        End Set
    End Property

    Public Property NurseInitials() As String
        Get
            Return lclNurseInitials
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclNurseInitials = ""
            Else
                ' Excess characters are dropped rather than rejected: "  ABCD " trims to "ABCD"
                ' and is stored as "ABC".
                Value = Value.Trim()
                If Value.Length > 3 Then Value = Value.Substring(0, 3)
                lclNurseInitials = Value
            End If
        End Set
    End Property

    Public Property School_No() As Short
        Get
            Return lclSchool_No
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclSchool_No = -1S
            Else
                lclSchool_No = Value
            End If
        End Set
    End Property

    Public Property Seq_No() As Short
        Get
            Return lclSeq_No
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclSeq_No = -1S
            Else
                lclSeq_No = Value
            End If
        End Set
    End Property

    Public Property Student_Key() As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclStudent_Key = -1S
            Else
                lclStudent_Key = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' The getter joins the nine fields in key-first order, and a comma delimiter is widened to ",
    ''' ". The setter splits the line back into the same positions.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get

            Dim sb As New StringBuilder
            Dim myDelim As String = If(delim = ",", delim & " ", delim)
            sb.Append(GenDB.Prep_Fld(Student_Key))             '  1
            sb.Append(myDelim & GenDB.Prep_Fld(Alert_No))      '  2
            sb.Append(myDelim & GenDB.Prep_Fld(Seq_No))        '  3
            sb.Append(myDelim & GenDB.Prep_Fld(School_No))     '  4
            sb.Append(myDelim & GenDB.Prep_Fld(Confidential))  '  5
            sb.Append(myDelim & GenDB.Prep_Fld(NurseInitials)) '  6
            sb.Append(myDelim & GenDB.Prep_Fld(DateOfEntry))   '  7
            sb.Append(myDelim & GenDB.Prep_Fld(Last_Changed, True))   '  8
            sb.Append(myDelim & GenDB.Prep_Fld(Notes))         '  9

            Return sb.ToString

        End Get
        Set(ByVal Value As String)

            ' Convert.ToChar needs delim to be exactly one character, so the setter accepts only
            ' single-character delimiters, unlike the getter.
            Dim strAry As String() = Value.Split(Convert.ToChar(delim))
            ' The line must split into exactly nine pieces, or nothing is assigned and the object
            ' keeps its earlier values. A Notes value containing the delimiter produces extra
            ' pieces, so the whole line is skipped.
            If strAry.GetUpperBound(0) = 8 Then
                Student_Key = GenDB.UnPrep_FldI(strAry(0))
                Alert_No = GenDB.UnPrep_FldS(strAry(1))
                Seq_No = GenDB.UnPrep_FldS(strAry(2))
                School_No = GenDB.UnPrep_FldS(strAry(3))
                Confidential = GenDB.UnPrep_FldB(strAry(4))
                NurseInitials = GenDB.UnPrep_FldC(strAry(5))
                DateOfEntry = GenDB.UnPrep_FldD(strAry(6))
                Last_Changed = GenDB.UnPrep_FldD(strAry(7))
                Notes = GenDB.UnPrep_FldC(strAry(8))
            End If


        End Set
    End Property

    ''' <summary>
    ''' Returns only the clause from SET onward, with no table name. The three key fields appear
    ''' only in the WHERE part and are never changed by the update.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sb As New StringBuilder

        sb.Append(" SET School_No = " & GenDB.Prep_Fld(School_No))               '  4
        sb.Append(", Confidential = " & GenDB.Prep_Fld(Confidential))            '  5
        sb.Append(", NurseInitials = " & GenDB.Prep_Fld(NurseInitials))          '  6
        sb.Append(", DateOfEntry = " & GenDB.Prep_Fld(DateOfEntry))              '  7
        ' Last_Changed is stamped with the current time rather than the property's value, and the
        ' property itself is not updated.
        sb.Append(", Last_Changed = " & GenDB.Prep_Fld(DateTime.Now, True))      '  8
        sb.Append(", Notes = " & GenDB.Prep_Fld(Notes))                          '  9
        sb.Append(" WHERE Student_Key = " & GenDB.Prep_Fld(Student_Key))         '  1
        sb.Append(" AND Alert_No = " & GenDB.Prep_Fld(Alert_No))                 '  2
        sb.Append(" AND Seq_No = " & GenDB.Prep_Fld(Seq_No))                     '  3

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Columns are read by ordinal 0 to 8, so the query feeding this reader must select them in
    ''' this exact order.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL

        Student_Key = GenDB.CatchNullI(dr, 0)       '  1
        Alert_No = GenDB.CatchNullS(dr, 1)          '  2
        Seq_No = GenDB.CatchNullS(dr, 2)            '  3
        School_No = GenDB.CatchNullS(dr, 3)         '  4
        Confidential = GenDB.CatchNullB(dr, 4)      '  5
        NurseInitials = GenDB.CatchNullC(dr, 5)     '  6
        DateOfEntry = GenDB.CatchNullD(dr, 6)       '  7
        Last_Changed = GenDB.CatchNullD(dr, 7)      '  8
        Notes = GenDB.CatchNullC(dr, 8)             '  9

    End Sub

    ''' <summary>
    ''' Left empty because a note has no child tables to load.
    ''' </summary>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

    End Sub
End Class
