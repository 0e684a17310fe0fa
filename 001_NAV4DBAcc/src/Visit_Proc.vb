' Visit_Proc holds one row of the Visit_Procs table, identified by Student_Key, Visit_No,
' Revision_No, Proc_No and Seq_No. Values enter in two ways: from a SqlDataReader through FillSQL,
' or from delimited text through the Text setter. Both pass through the property setters, which
' trim string fields and cap their length. Values leave through the Text getter or through
' BuildUpdateStatement. FillSQL, the Text getter and the Text setter share one eleven-field order,
' and the Visit_Procs collection loads, validates, copies and deletes these records.
Option Compare Text
Option Explicit On 
Option Strict On
Imports System.Text
Imports System.Data.SqlClient

''' <summary>
''' ComVisible(False) keeps this class out of COM type exports, even when the assembly itself is COM
''' visible.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_Proc
    Implements NAV4_DBAcc.IdbTable

' ================================================================================================================
'
' Defines the Visit_Proc object that contains all of the elements of a Visit_Proc table.
'
' ================================================================================================================
'  Modification History:
'
'  Date      Reason
' 10/08/17   Added Instructions field to associated table.
' 03/20/18   Changed Proc_Start & Proc_End to Short
' ================================================================================================================

    Private lclStudent_Key As Integer = -1                  ' PrimaryKey, Pointer
    ''' <summary>
    ''' The -1 defaults on Student_Key, Visit_No, Proc_No and Seq_No mark keys that are not yet set.
    ''' Visit_Procs.RecordIsValid rejects a Student_Key, Visit_No or Proc_No below 1, so a new
    ''' record is invalid until these keys are assigned.
    ''' </summary>
    Private lclVisit_No As Short = -1                       ' PrimaryKey, Pointer
    ''' <summary>
    ''' Revision_No starts at 0, which passes the Revision_No &gt; -1 test in
    ''' Visit_Procs.RecordIsValid.
    ''' </summary>
    Private lclRevision_No As Short = 0                     ' PrimaryKey
    Private lclProc_No As Short = -1                        ' PrimaryKey
    Private lclSeq_No As Short = -1                         ' PrimaryKey
    Private lclProc_Start As Short = 0
    Private lclProc_End As Short = 0
    Private lclAdminister_By As String = ""
    Private lclNotes As String = ""
    ''' <summary>
    ''' Assisted defaults to one space rather than an empty string, the same value its setter stores
    ''' for blank input.
    ''' </summary>
    Private lclAssisted As String = " "
    Private lclInstructions As String = ""
    '
    ' ==============================================================================================================
    '   properties 
    ' ==============================================================================================================

    Public Property Administer_By() As String
        Get
            Administer_By = lclAdminister_By
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclAdminister_By = ""
            Else
                value = value.Trim
                ' The value is trimmed before it is capped, so "  ABCD " becomes "ABC".
                If value.Length > 3 Then value = value.Substring(0, 3)
                lclAdminister_By = value
            End If
        End Set
    End Property

    Public Property Assisted() As String
        Get
            Assisted = lclAssisted
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclAssisted = " "
            Else
                value = value.Trim
                ' Assisted always holds exactly one character: "yes" becomes "y", and a blank
                ' value becomes " ".
                If value.Length > 1 Then
                    value = value.Substring(0, 1)
                ElseIf value.Length = 0 Then
                    value = " "
                End If
                lclAssisted = value
            End If
        End Set
    End Property

    Public Property Instructions() As String
        Get
            Instructions = lclInstructions
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclInstructions = ""
            Else
                value = value.Trim
                ' Instructions is capped at 2047 characters after trimming, and Notes below at
                ' 7900.
                If value.Length > 2047 Then
                    value = value.Substring(0, 2047)
                End If
                lclInstructions = value
            End If
        End Set
    End Property

    Public Property Notes() As String
        Get
            Notes = lclNotes
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclNotes = ""
            Else
                value = value.Trim
                If value.Length > 7900 Then value = value.Substring(0, 7900)
                lclNotes = value
            End If
        End Set
    End Property

    Public Property Proc_End() As Short
        Get
            Proc_End = lclProc_End
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclProc_End = 0
            Else
                lclProc_End = value
            End If
        End Set
    End Property

    Public Property Proc_No() As Short
        Get
            Proc_No = lclProc_No
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclProc_No = -1
            Else
                lclProc_No = value
            End If
        End Set
    End Property

    Public Property Proc_Start() As Short
        Get
            Proc_Start = lclProc_Start
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclProc_Start = 0
            Else
                lclProc_Start = value
            End If
        End Set
    End Property

    Public Property Revision_No() As Short
        Get
            Revision_No = lclRevision_No
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclRevision_No = 0
            Else
                lclRevision_No = value
            End If
        End Set
    End Property

    Public Property Seq_No() As Short
        Get
            Seq_No = lclSeq_No
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclSeq_No = -1
            Else
                lclSeq_No = value
            End If
        End Set
    End Property

    Public Property Student_Key() As Integer
        Get
            Student_Key = lclStudent_Key
        End Get
        Set(ByVal value As Integer)
            If IsDBNull(value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property


    '
    ' ==============================================================================================================
    '  Methods 
    '      Text property (get&set), Student_Key property (get&set)
    '      comments follow each function header to show use.
    ' ==============================================================================================================
    '

    '   Text Property - Read
    '   ====================
    Public Property Text(ByVal delim As String) As String
        Get
            Dim sb As New StringBuilder
            Dim delm As String
            ' A comma delimiter gets a following space, so the output reads "5, 2, 0, ...". Any
            ' other delimiter is used as given.
            If delim = "," Then
                delm = delim & " "
            Else
                delm = delim
            End If
            ' This field order must match the indexes the Text setter reads and the ordinals
            ' FillSQL reads; changing one of the three means changing all of them.
            sb.Append(Prep_Fld(Student_Key))
            sb.Append(delm & Prep_Fld(Visit_No))
            sb.Append(delm & Prep_Fld(Revision_No))
            sb.Append(delm & Prep_Fld(Proc_No))
            sb.Append(delm & Prep_Fld(Seq_No))
            sb.Append(delm & Prep_Fld(Proc_Start))
            sb.Append(delm & Prep_Fld(Proc_End))
            sb.Append(delm & Prep_Fld(Administer_By))
            sb.Append(delm & Prep_Fld(Notes))
            sb.Append(delm & Prep_Fld(Assisted))
            sb.Append(delm & Prep_Fld(Instructions))
            Return sb.ToString
        End Get

        '   Text Property - Update
        '   ======================
        Set(ByVal Value As String)
            ' Convert.ToChar needs delim to be exactly one character, so "," works but ", " throws
            ' a FormatException.
            Dim at() As String = Value.Split(Convert.ToChar(delim))
            Dim x As Integer = at.GetUpperBound(0)
            ' GetUpperBound is the piece count minus one. Nine pieces (through Notes) give 8, ten
            ' add Assisted, and eleven add Instructions. Any other count leaves the record
            ' unchanged and raises no error.
            If x < 8 OrElse x > 10 Then Exit Property
            ' Need to get Unformatted(Blank=Null) as have dates & numbers that are going into Long or Int DB fields.
            Student_Key = UnPrep_FldI(at(0))
            Visit_No = UnPrep_FldS(at(1))
            Revision_No = UnPrep_FldS(at(2))
            Proc_No = UnPrep_FldS(at(3))
            Seq_No = UnPrep_FldS(at(4))
            Proc_Start = UnPrep_FldS(at(5))
            Proc_End = UnPrep_FldS(at(6))
            Administer_By = UnPrep_FldC(at(7))
            Notes = UnPrep_FldC(at(8))
            ' When x is 8, Assisted and Instructions keep their current values, so nine-field text
            ' is still accepted.
            If x > 8 Then
                Assisted = UnPrep_FldC(at(9))
                If x > 9 Then
                    Instructions = UnPrep_FldC(at(10))
                End If
            End If
        End Set
    End Property

    Public Property Visit_No() As Short
        Get
            Visit_No = lclVisit_No
        End Get
        Set(ByVal value As Short)
            If IsDBNull(value) Then
                lclVisit_No = -1
            Else
                lclVisit_No = value
            End If
        End Set
    End Property


    ' Order local variable first followed by any property procedure for that variable.
    ' Public Properties DO NOT get the Dim space between them (space is for non-exposed variables)!
    ' Private property procedures DO get the Dim space after them.


    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sb As New StringBuilder

        ' Only the six non-key columns are SET, and the five key columns form the WHERE clause. If
        ' a key property changes before this call, the statement targets the row matching the new
        ' key values. The fragment has no UPDATE keyword or table name; the caller supplies both.
        sb.Append(" SET Proc_Start = " & Prep_Fld(Proc_Start))
        sb.Append(", Proc_End = " & Prep_Fld(Proc_End))
        sb.Append(", Administer_By = " & Prep_Fld(Administer_By))
        sb.Append(", Notes = " & Prep_Fld(Notes))
        sb.Append(", Assisted = " & Prep_Fld(Assisted))
        sb.Append(", Instructions = " & Prep_Fld(Instructions))
        sb.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        sb.Append(" AND Visit_No = " & Prep_Fld(Visit_No))
        sb.Append(" AND Revision_No = " & Prep_Fld(Revision_No))
        sb.Append(" AND Proc_No = " & Prep_Fld(Proc_No))
        sb.Append(" AND Seq_No = " & Prep_Fld(Seq_No))

        BuildUpdateStatement = sb.ToString
    End Function

    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
        ' Columns are read by position, so the SELECT must return them in this order. Each value
        ' goes through a property setter, so trimming and length caps apply to database input too.
        Student_Key = CatchNullI(dr, 0)
        Visit_No = CatchNullS(dr, 1)
        Revision_No = CatchNullS(dr, 2)
        Proc_No = CatchNullS(dr, 3)
        Seq_No = CatchNullS(dr, 4)
        Proc_Start = CatchNullS(dr, 5)
        Proc_End = CatchNullS(dr, 6)
        Administer_By = CatchNullC(dr, 7)
        Notes = CatchNullC(dr, 8)
        ' A reader with only nine or ten columns leaves Assisted and Instructions, or just
        ' Instructions, at their current values.
        If dr.FieldCount > 9 Then
            Assisted = CatchNullC(dr, 9)
            If dr.FieldCount > 10 Then
                Instructions = CatchNullC(dr, 10)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing; a Visit_Proc loads no related data.
    ''' </summary>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
    End Sub


End Class
