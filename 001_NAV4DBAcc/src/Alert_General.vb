' Holds a student's alert rows (type, allergy text, date range, PE excuse flag) with their
' attached notes, and a collection that loads, counts, searches and deletes those rows for a
' student. AlertGeneral normalizes values as they are set, turns itself into a delimited line and
' back through Text, builds the SET/WHERE tail of an UPDATE, and fills itself from a data reader
' in a fixed column order. AlertGenerals gives its table settings to the GenericDBTable base and
' builds WHERE fragments that Get_Alerts hands to Load_col. It pushes note changes through the
' sub-table methods, guided by each record's Modified flags. Throughout, a dbtyp of -1 means the
' configured NA_Globals.DBType.
Option Compare Text

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text

<System.Runtime.InteropServices.ComVisible(False)>
Public Class AlertGeneral
    Implements IdbTable

    ''' <summary>
    ''' Defaults of -1, empty text and 1 January 1900 mark unset values; RecordIsValid in
    ''' AlertGenerals rejects the default Student_Key and any negative Alert_No.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclAlert_No As Short = -1
    Private lclAlert_Type As String = ""
    Private lclAlertAllergy As String = ""
    Private lclStartDate As Date = New Date(1900, 1, 1)
    Private lclEndDate As Date = New Date(1900, 1, 1)
    Private lclPE_Excused As Boolean = False
    ''' <summary>
    ''' Notes for this alert, loaded by GetSubData and written through the collection's
    ''' DB_Add_SubTables and DB_Update_SubTables.
    ''' </summary>
    Public Notes As New AlertNotes

    ''' <summary>
    ''' Change flags read and written through the Modified indexer; DB_Update_SubTables touches
    ''' notes only when mod_Notes is True.
    ''' </summary>
    Private mod_General As Boolean = False
    Private mod_Notes As Boolean = False

#Region "properties"
    Public Property Alert_No As Short
        Get
            Return lclAlert_No
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclAlert_No = -1
            Else
                lclAlert_No = Value
            End If
        End Set
    End Property
    Public Property Alert_Type As String
        Get
            Return lclAlert_Type
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclAlert_Type = ""
            Else
                Value = Value.Trim
                ' Trimmed text longer than 10 characters is cut, e.g. "HealthHistory" (13
                ' characters) is stored as "HealthHist", which is exactly what isHealthHist
                ' matches.
                If Value.Length > 10 Then Value = Value.Substring(0, 10)
                lclAlert_Type = Value
            End If
        End Set
    End Property
    Public Property AlertAllergy As String
        Get
            Return lclAlertAllergy
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclAlertAllergy = ""
            Else
                Value = Value.Trim
                ' Same trim-then-truncate rule as Alert_Type, with a 50-character limit.
                If Value.Length > 50 Then Value = Value.Substring(0, 50)
                lclAlertAllergy = Value
            End If
        End Set
    End Property
    Public Property EndDate As Date
        Get
            Return lclEndDate
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclEndDate = New Date(1900, 1, 1)
            Else
                lclEndDate = Value
            End If
        End Set
    End Property
    Public Function isAlert() As Boolean
        ' The type tests ignore case, so "ALERT" and "alert" both match; the Count methods in
        ' AlertGenerals depend on these tests.
        Return String.Compare(lclAlert_Type, "Alert", StringComparison.InvariantCultureIgnoreCase) = 0
    End Function
    Public Function isAllergy() As Boolean
        Return String.Compare(lclAlert_Type, "Allergy", StringComparison.InvariantCultureIgnoreCase) = 0
    End Function
    Public Function isComment() As Boolean
        Return String.Compare(lclAlert_Type, "Comment", StringComparison.InvariantCultureIgnoreCase) = 0
    End Function
    Public Function isHealthHist() As Boolean
        Return String.Compare(lclAlert_Type, "HealthHist", StringComparison.InvariantCultureIgnoreCase) = 0
    End Function
    ''' <summary>
    ''' Default indexer keyed by a flag name, compared in upper case. Reading accepts ANY, GENERAL
    ''' and NOTES, and any other name reads False. Writing accepts ALL, CLEAR, GENERAL and NOTES,
    ''' and other names are ignored. CLEAR stores the inverse, so Modified("Clear") = True resets
    ''' both flags to False.
    ''' </summary>
    Default Public Property Modified(ByVal typ As String) As Boolean
        Get
            Select Case UCase(typ)
                Case "ANY"
                    Return mod_General OrElse mod_Notes
                Case "GENERAL"
                    Return mod_General
                Case "NOTES"
                    Return mod_Notes
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal Value As Boolean)
            Select Case UCase(typ)
                Case "ALL"
                    mod_General = Value
                    mod_Notes = Value
                Case "CLEAR"
                    mod_General = Not Value
                    mod_Notes = Not Value
                Case "GENERAL"
                    mod_General = Value
                Case "NOTES"
                    mod_Notes = Value
            End Select
        End Set
    End Property
    Public Property PE_Excused As Boolean
        Get
            Return lclPE_Excused
        End Get
        Set(ByVal Value As Boolean)
            If IsDBNull(Value) Then
                lclPE_Excused = False
            Else
                lclPE_Excused = Value
            End If
        End Set
    End Property
    Public Property StartDate As Date
        Get
            Return lclStartDate
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclStartDate = New Date(1900, 1, 1)
            Else
                lclStartDate = Value
            End If
        End Set
    End Property
    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(ByVal Value As Integer)
            If IsDBNull(Value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = Value
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The getter emits the seven columns through GenDB.Prep_Fld in the same order FillSQL reads
    ''' them; a comma delimiter gets a trailing space, giving ", ".
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim s As New System.Text.StringBuilder
            Dim dlm As String
            If delim = "," Then
                dlm = delim & " "
            Else
                dlm = delim
            End If

            s.Append(GenDB.Prep_Fld(Student_Key))
            s.Append(dlm & GenDB.Prep_Fld(Alert_No))
            s.Append(dlm & GenDB.Prep_Fld(Alert_Type))
            s.Append(dlm & GenDB.Prep_Fld(AlertAllergy))
            s.Append(dlm & GenDB.Prep_Fld(StartDate))
            s.Append(dlm & GenDB.Prep_Fld(EndDate))
            s.Append(dlm & GenDB.Prep_Fld(PE_Excused))

            Return s.ToString

        End Get
        Set(ByVal Value As String)
            ' Convert.ToChar needs delim to be exactly one character, and only that character is
            ' used to split.
            Dim buf() As String = Value.Split(Convert.ToChar(delim))

            ' Fields are assigned only when the split gives exactly seven parts (upper bound 6);
            ' any other count leaves the record unchanged.
            If buf.GetUpperBound(0) = 6 Then
                Student_Key = GenDB.UnPrep_FldI(buf(0))
                Alert_No = GenDB.UnPrep_FldS(buf(1))
                Alert_Type = GenDB.UnPrep_FldC(buf(2))
                AlertAllergy = GenDB.UnPrep_FldC(buf(3))
                StartDate = GenDB.UnPrep_FldD(buf(4))
                EndDate = GenDB.UnPrep_FldD(buf(5))
                PE_Excused = GenDB.UnPrep_FldB(buf(6))
            End If
        End Set
    End Property
    ''' <summary>
    ''' The text starts at SET, so it needs an UPDATE clause naming the table in front of it.
    ''' Student_Key and Alert_No appear only in the WHERE, so this statement never changes the key.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement

        Dim SQLstring As New StringBuilder

        SQLstring.Append(" SET Alert_Type = " & GenDB.Prep_Fld(Alert_Type))
        SQLstring.Append(", AlertAllergy = " & GenDB.Prep_Fld(AlertAllergy))
        SQLstring.Append(", StartDate = " & GenDB.Prep_Fld(StartDate))
        SQLstring.Append(", EndDate = " & GenDB.Prep_Fld(EndDate))
        SQLstring.Append(", PE_Excused = " & GenDB.Prep_Fld(PE_Excused))

        SQLstring.Append(" WHERE Student_Key = " & GenDB.Prep_Fld(Student_Key))
        SQLstring.Append(" AND Alert_No = " & GenDB.Prep_Fld(Alert_No))

        Return SQLstring.ToString

    End Function
    ''' <summary>
    ''' Reads columns 0 to 6 by position, so the query behind dr must select Student_Key, Alert_No,
    ''' Alert_Type, AlertAllergy, StartDate, EndDate and PE_Excused in that order. Values pass
    ''' through the property setters, so text is trimmed and truncated here too.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = GenDB.CatchNullI(dr, 0)
        Alert_No = GenDB.CatchNullS(dr, 1)
        Alert_Type = GenDB.CatchNullC(dr, 2)
        AlertAllergy = GenDB.CatchNullC(dr, 3)
        StartDate = GenDB.CatchNullD(dr, 4)
        EndDate = GenDB.CatchNullD(dr, 5)
        PE_Excused = GenDB.CatchNullB(dr, 6)
    End Sub
    ''' <summary>
    ''' Note lookup is keyed by Student_Key and Alert_No, so both must already be set, for example
    ''' by FillSQL.
    ''' </summary>
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
        Notes.Get_Notes(Student_Key, Alert_No, dbTyp)
    End Sub
End Class
''' <summary>
''' Collection of AlertGeneral rows stored in table AlertGeneral, sorted by default on Student_Key
''' then Alert_No.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class AlertGenerals
    Inherits GenericDBTable(Of AlertGeneral)
    Public Const TblName As String = "ALERTZ"   'the flag Student.Modified knows this table by

    Dim rethrow As Boolean

#Region "init and props"
    ''' <summary>
    ''' The lcl fields are passed ByRef so that the overridden InitLocalVars fills them; later
    ''' methods use lclTableName and lclClsName from here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey,
                lclMirror, lclIgnoreInvalidRecs)
        lclFetchTime = Date.Now
    End Sub
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
            ByRef ObjType As String, ByRef DfltSortOrder As String,
            ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
            ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "AlertGenerals"
        TableName = "AlertGeneral"
        ObjType = "AlertGeneral"
        DfltSortOrder = "Student_Key, Alert_No"
        NeedKey = False
        IgnoreInvalidRecs = False
    End Sub
    Dim lclClsName As String
    Dim lclTableName As String
    Dim lclObjType As String
    Dim lclDfltSortOrder As String
    Dim lclNeedKey As Boolean
    Dim lclMirror As Boolean
    Dim lclIgnoreInvalidRecs As Boolean

    Dim lclFetchTime As Date
    Public Property FetchTime As Date
        Get
            Return lclFetchTime
        End Get
        Set(ByVal Value As Date)
            If IsDBNull(Value) Then
                lclFetchTime = Date.Now
            Else
                lclFetchTime = Value
            End If
        End Set
    End Property
#End Region

#Region "public methods"
#Region "overrides"
    ''' <summary>
    ''' Both overloads return -1 and leave the record untouched, so Student_Key and Alert_No must be
    ''' set on a record before it is saved.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As AlertGeneral) As Integer
        Return -1
    End Function
    Public Overrides Function AssureKeyIsSet(ByRef rec As AlertGeneral, ByVal nextKy As Integer) As Integer
        Return -1
    End Function
    ''' <summary>
    ''' With items present, it builds a delete for the first item's Student_Key that spares every
    ''' Alert_No held, e.g. items 1 and 3 give "Where Student_Key = k And Not (Alert_No = 1 OR
    ''' Alert_No = 3)". In that case Ky is ignored, and all items are treated as belonging to the
    ''' first item's student. With an empty collection it deletes every row for Ky, or returns ""
    ''' when Ky is not positive.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String

        Dim SQLstring As String = ""

        If Count() = 0 Then
            If Ky > 0 Then
                SQLstring = "Delete From " & lclTableName
                SQLstring = SQLstring & " Where Student_Key = " & Ky.ToString
            End If
            Return SQLstring
        End If

        SQLstring = "Delete From " & lclTableName
        SQLstring = SQLstring & " Where Student_Key = " & Me(0).Student_Key.ToString
        SQLstring = SQLstring & " And Not ("
        For i As Integer = 0 To Me.Count - 1
            If i > 0 Then SQLstring = SQLstring & " OR "
            SQLstring = SQLstring & "Alert_No = " & GenDB.Prep_Fld(Me(i).Alert_No)
        Next
        SQLstring = SQLstring & ")"

        Return SQLstring

    End Function
    Public Overloads Function Count() As Integer
        Return ((MyBase.Count()))
    End Function
    ''' <summary>
    ''' These counts use the case-insensitive type tests; no count method here covers HealthHist
    ''' rows.
    ''' </summary>
    Public Overloads Function CountAlerts() As Integer
        Dim n As Integer = 0
        For i As Integer = 0 To MyBase.Count - 1
            If Me(i).isAlert Then n += 1
        Next
        Return n
    End Function
    Public Overloads Function CountAllergies() As Integer
        Dim n As Integer = 0
        For i As Integer = 0 To MyBase.Count - 1
            If Me(i).isAllergy Then n += 1
        Next
        Return n
    End Function
    Public Overloads Function CountComments() As Integer
        Dim n As Integer = 0
        For i As Integer = 0 To MyBase.Count - 1
            If Me(i).isComment Then n += 1
        Next
        Return n
    End Function
    ''' <summary>
    ''' Notes are written only when the record holds at least one.
    ''' </summary>
    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As AlertGeneral)
        If rec.Notes.Count > 0 Then rec.Notes.DB_Add(dbtyp)
    End Sub
    Public Sub DB_Delete(ByVal dbtyp As Short,
            ByVal student_ky As Integer)
        DB_Delete(dbtyp, student_ky, -1)
    End Sub
    ''' <summary>
    ''' An AlrtNo of zero or less deletes every alert row for the student, which is what the
    ''' two-argument overload asks for by passing -1. Errors are logged, and rethrown only when the
    ''' handler returns True.
    ''' </summary>
    Public Sub DB_Delete(ByVal dbtyp As Short,
            ByVal student_ky As Integer, ByVal AlrtNo As Integer)

        Dim cmd As Short
        Dim sqlStr As String
        Dim rc As Integer = 0

        Try
            'Use this dbtyp or the configured one?
            If dbtyp = -1 Then
                cmd = NA_Globals.DBType
            Else
                cmd = dbtyp
            End If

            sqlStr = "DELETE FROM " & lclTableName
            sqlStr = sqlStr & " WHERE Student_Key = " & student_ky.ToString
            If AlrtNo > 0 Then
                sqlStr = sqlStr & " AND Alert_No = " & AlrtNo.ToString
            End If
            DB_Access.Run_SQL_Cmd(cmd, sqlStr, rc)

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm,
                235153, "Error deleting records from database.",
                ex, "No remedy is available.",
                lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when the record's Notes flag is set. If no notes remain, it runs the notes delete
    ''' statement for the student after replacing each "-999" in it with this record's Alert_No,
    ''' resolving dbtyp -1 first. Otherwise it lets the note collection update itself.
    ''' </summary>
    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As AlertGeneral)

        Dim student_ky As Integer = rec.Student_Key
        If rec.Modified("Notes") Then
            If rec.Notes.Count = 0 Then
                Dim c As Integer = 0
                Dim l As Long = 0
                Dim s As String = rec.Notes.BuildDeleteStatement(rec.Student_Key)
                s = s.Replace("-999", GenDB.Prep_Fld(rec.Alert_No))
                If dbtyp = -1 Then dbtyp = NA_Globals.DBType
                DB_Access.Run_SQL_Cmd(dbtyp, s, c, l)
            Else
                rec.Notes.DB_Update(dbtyp, student_ky)
            End If
        End If

    End Sub
#End Region
#Region "others"
    'populate the collection with one student's alerts, allergies, and comments (default)
    Public Function Get_Alerts(ByVal student_ky As Integer) As Integer
        Return Get_Alerts(student_ky, -1, "", -1)
    End Function
    Public Function Get_Alerts(ByVal student_ky As Integer,
            ByVal dbtyp As Short) As Integer
        Return Get_Alerts(student_ky, -1, "", dbtyp)
    End Function
    Public Function Get_Alerts(ByVal student_ky As Integer,
            ByVal alrtNo As Short, ByVal dbtyp As Short) As Integer
        Return Get_Alerts(student_ky, alrtNo, "", dbtyp)
    End Function
    ''' <summary>
    ''' Clears the collection, then builds a WHERE fragment for Load_col and returns Load_col's
    ''' result. An alrtNo of zero or less allows every alert number. alrtTyp is matched by substring
    ''' after upper-casing, e.g. "Alerts, Allergies" yields Alert_Type IN('Alert', 'Allergy').
    ''' Naming all three types, or none of them, adds no type filter, and only then are rows of
    ''' other types such as HealthHist returned.
    ''' </summary>
    Public Function Get_Alerts(ByVal student_ky As Integer,
            ByVal alrtNo As Short, ByVal alrtTyp As String,
            ByVal dbtyp As Short) As Integer

        Clear()
        If dbtyp = -1 Then dbtyp = NA_Globals.DBType
        Dim stmt As String = "Student_Key = " & student_ky.ToString
        If alrtNo > 0 Then
            stmt = stmt & " AND Alert_No = " & alrtNo.ToString
        End If
        If alrtTyp.Trim.Length > 0 Then
            alrtTyp = alrtTyp.Trim.ToUpper
            If alrtTyp.Contains("ALERT") AndAlso
                    alrtTyp.Contains("ALLERG") AndAlso
                    alrtTyp.Contains("COMMENT") Then
                'same as no condition
            ElseIf alrtTyp.Contains("ALERT") AndAlso
                        alrtTyp.Contains("ALLERG") Then
                stmt = stmt & " AND Alert_Type IN('Alert', 'Allergy')"
            ElseIf alrtTyp.Contains("ALERT") AndAlso
                        alrtTyp.Contains("COMMENT") Then
                stmt = stmt & " AND Alert_Type IN('Alert', 'Comment')"
            ElseIf alrtTyp.Contains("ALLERG") AndAlso
                        alrtTyp.Contains("COMMENT") Then
                stmt = stmt & " AND Alert_Type IN('Allergy', 'Comment')"
            ElseIf alrtTyp.Contains("ALERT") Then
                stmt = stmt & " AND Alert_Type = 'Alert'"
            ElseIf alrtTyp.Contains("ALLERG") Then
                stmt = stmt & " AND Alert_Type = 'Allergy'"
            ElseIf alrtTyp.Contains("COMMENT") Then
                stmt = stmt & " AND Alert_Type = 'Comment'"
            End If
        End If
        ' Marks when this load began.
        FetchTime = Date.Now

        Return Load_col(stmt, dbtyp)

    End Function
    ''' <summary>
    ''' Linear search for the first record matching both keys; returns -1 when there is none.
    ''' </summary>
    Public Function Get_Index(ByVal ky As Integer,
            ByVal alrtNo As Short) As Integer
        Dim lcl As AlertGeneral
        For i As Integer = 0 To Count() - 1
            lcl = Me(i)
            If ky = lcl.Student_Key _
                    AndAlso alrtNo = lcl.Alert_No Then
                Return i
            End If
            lcl = Nothing
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Matches on Alert_No alone, which identifies a row only when the collection holds a single
    ''' student, as Get_Alerts loads it.
    ''' </summary>
    Public Function Get_Index(ByVal alrtNo As Short) As Integer
        Dim lcl As AlertGeneral
        For i As Integer = 0 To Count() - 1
            lcl = Me(i)
            If alrtNo = lcl.Alert_No Then
                Return i
            End If
            lcl = Nothing
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Scans for the largest Alert_No, e.g. 2 and 5 give 5; an empty collection, or one with no
    ''' positive numbers, gives 0.
    ''' </summary>
    Public Function GetHighestAlert_No() As Short
        Dim hi As Short = 0
        For i As Integer = 0 To Count() - 1
            If Me(i).Alert_No > hi Then hi = Me(i).Alert_No
        Next
        Return hi
    End Function
    ''' <summary>
    ''' Alert_No 0 is accepted; the unset default of -1 fails, as does a Student_Key of zero or
    ''' less.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As AlertGeneral) As Boolean
        Return (rec.Student_Key > 0 _
                AndAlso rec.Alert_No >= 0)
    End Function
    Public Overrides Sub WhenConnDropped(ByRef rec As AlertGeneral)
    End Sub
#End Region
#End Region

End Class
