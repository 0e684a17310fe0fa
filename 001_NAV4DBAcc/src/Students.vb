' Manages student records and the state immunization list as in-memory collections tied to
' database tables. Students assigns each new student a key inside a block of 100000 reserved for
' the current school, fills in default fields, and cascades adds and updates to the student's
' child collections, logging every touched table through StartDB.TblsUpdated. St_Immun holds one
' immunization row, normalizes values in its setters, and converts to and from delimited text, SQL
' fragments and reader rows. St_Immunz assigns immunization codes from the loaded list rather than
' the database, and builds delete SQL that removes rows missing from the list. With Option Compare
' Text, string "=" comparisons in this file ignore case, but SQL text comparisons are unaffected.
Option Compare Text

Imports System.Data.SqlClient
''' <summary>
''' Collection of Student records over the Students table; the GenericDBTable base runs loading and
''' saving and calls the overrides here for key assignment, validation and child-table cascades.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Students
    Inherits GenericDBTable(Of Student)

    ''' <summary>
    ''' Holds the error handler's answer; each Catch rethrows only when the handler returns True.
    ''' </summary>
    Private rethrow As Boolean
    ''' <summary>
    ''' These settings are filled by InitLocalVars through ByRef arguments in the constructor, not
    ''' by field initializers.
    ''' </summary>
    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean
    Private lclFetchTime As DateTime

    Public Sub New
        ' Passing its own fields ByRef lets the overridden InitLocalVars write them; lclMirror is
        ' not assigned by this class's InitLocalVars, so it keeps the Boolean default False.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
        lclFetchTime = Now()
    End Sub
    ''' <summary>
    ''' Supplies this table's metadata; new records need a key, and results sort by Student_Key by
    ''' default.
    ''' </summary>
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
            ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean,
            ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "Students"
        TableName = "Students"
        ObjType = "Student"
        DfltSortOrder = "Student_Key"
        NeedKey = True
        IgnoreInvalidRecs = False  'we need to know if we've reached eof
    End Sub

    Public Property FetchTime As DateTime
        Get
            Return lclFetchTime
        End Get
        Set(value As DateTime)
            If IsDBNull(value) Then
                lclFetchTime = Now()
            Else
                lclFetchTime = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives a key only to a record whose Student_Key is 0 or negative and returns that key, or 0
    ''' when the record kept its own key. School number and soundex are filled only when empty,
    ''' while Last_Changed is stamped on every call. Example: key 0 at school 7 with no existing
    ''' keys yields 700001.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As Student) As Integer
        Dim newKey As Integer = 0
        If rec.Student_Key <= 0 Then
            newKey = Get_Next_Key()
            rec.Student_Key = newKey
        End If
        If rec.School_No < 1 Then rec.School_No = StartDB.School_Number
        ' Soundex must not be Nothing here because its Length is read directly; the code is
        ' derived from the last name.
        If rec.Soundex.Length = 0 Then rec.Soundex = SharedFns.Get_Soundex(rec.Last_Name)
        rec.Last_Changed = Now
        Return newKey
    End Function
    ''' <summary>
    ''' Uses a caller-supplied key instead of querying the database; nextKy = 0 falls back to the
    ''' first overload. Returns the key given or 0 when the record already had one, and fills the
    ''' same defaults either way.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As Student, ByVal nextKy As Integer) As Integer
        Dim e As Integer = 0
        If nextKy = 0 Then
            e = AssureKeyIsSet(rec)
        Else
            If rec.Student_Key <= 0 Then
                rec.Student_Key = nextKy
                e = nextKy
            End If
            If rec.School_No < 1 Then rec.School_No = StartDB.School_Number
            If rec.Soundex.Length = 0 Then rec.Soundex = SharedFns.Get_Soundex(rec.Last_Name)
            rec.Last_Changed = Now()
        End If
        Return e
    End Function
    ''' <summary>
    ''' Returns an empty statement, so this class builds no delete SQL for students.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        'we don't delete student records, just mark them as inactive
        Return ""
    End Function
    ''' <summary>
    ''' Shadows the base Count so callers of this type get the base collection's count directly.
    ''' </summary>
    Public Shadows Function Count() As Integer
        Return MyBase.Count
    End Function
    ''' <summary>
    ''' Runs after a student row is added. It logs the Students table, then adds each non-empty
    ''' child collection with the same dbtyp. Every child except Contacts is also logged. Medical,
    ''' alert, immunization, screening and procedure collections get a FetchTime one second past
    ''' now.
    ''' </summary>
    Public Overrides Sub DB_Add_SubTables(dbtyp As Short, ByRef rec As Student)
        Dim ky As Integer = rec.Student_Key

        StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
            "Students", "Added from Students Record"))
        If rec.Contax.Count > 0 Then rec.Contax.DB_Add(dbtyp)
        If rec.Medz.Count > 0 Then
            rec.Medz.DB_Add(dbtyp)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "MedGeneral", "Added from Students Record"))
            rec.Medz.FetchTime = Now.AddSeconds(1)
        End If
        If rec.Alertz2.Count > 0 Then
            rec.Alertz2.DB_Add(dbtyp)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "AlertGeneral", "Added from Students Record"))
            rec.Alertz2.FetchTime = Now.AddSeconds(1)
        End If

        If rec.Immunz.Count > 0 Then
            rec.Immunz.DB_Add(dbtyp)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "Immunizations", "Added from Students Record"))
            rec.Immunz.FetchTime = Now.AddSeconds(1)
        End If
        If rec.Screenz.Count > 0 Then
            rec.Screenz.DB_Add(dbtyp)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "Screenings", "Added from Students Record"))
            rec.Screenz.FetchTime = Now.AddSeconds(1)
        End If
        If rec.Procs.Count > 0 Then
            rec.Procs.DB_Add(dbtyp)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "Procedures", "Added from Students Record"))
            rec.Procs.FetchTime = Now.AddSeconds(1)
        End If
        If rec.IHPz.Count > 0 Then
            rec.IHPz.DB_Add(dbtyp)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "IHPs", "Added from Students Record"))
        End If
    End Sub
    ''' <summary>
    ''' Writes only the child collections whose table name rec.Modified reports, passing the student
    ''' key to each. The Students table itself is only logged here, not written.
    ''' </summary>
    Public Overrides Sub DB_Update_SubTables(dbtyp As Short, ByRef rec As Student)
        Dim ky As Integer = rec.Student_Key

        If rec.Modified(Student.tblname) Then
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "Students", "Updated from Students Record"))
        End If
        If rec.Modified(Contacts.TblName) Then
            rec.Contax.DB_Update(dbtyp, ky)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "Contacts", "Updated from Students Record"))
        End If
        If rec.Modified(MedGenerals.TblName) Then
            rec.Medz.DB_Update(dbtyp, ky)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "MedGeneral", "Updated from Students Record"))
            rec.Medz.FetchTime = Now.AddSeconds(1)
        End If
        If rec.Modified(AlertGenerals.TblName) Then
            rec.Alertz2.DB_Update(dbtyp, ky)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "AlertGeneral", "Updated from Students Record"))
            rec.Alertz2.FetchTime = Now.AddSeconds(1)
        End If
        If rec.Modified(Immunizations.TblName) Then
            rec.Immunz.DB_Update(dbtyp, ky)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "Immunizations", "Updated from Students Record"))
            rec.Immunz.FetchTime = Now.AddSeconds(1)
        End If
        If rec.Modified(Screenings.TblName) Then
            rec.Screenz.DB_Update(dbtyp, ky)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "Screenings", "Updated from Students Record"))
            rec.Screenz.FetchTime = Now.AddSeconds(1)
        End If
        If rec.Modified(Procedures.TblName) Then
            rec.Procs.DB_Update(dbtyp, ky)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "Procedures", "Updated from Students Record"))
            rec.Procs.FetchTime = Now.AddSeconds(1)
        End If
        If rec.Modified(IHPs.TblName) Then
            rec.IHPz.DB_Update(dbtyp, ky)
            StartDB.TblsUpdated.DB_AddRec(StartDB.TblsUpdated.Cre8Rec(ky,
                "IHPs", "Updated from Students Record"))
        End If
    End Sub
    ''' <summary>
    ''' Same lookup without a middle initial.
    ''' </summary>
    Public Function Get_Key(ByVal lastnam As String, ByVal firstnam As String) As Integer
        Return Get_Key(lastnam, firstnam, "")
    End Function
    ''' <summary>
    ''' Finds a student key by name. The middle initial is tested only when a first name is given.
    ''' Returns -1 when no row matches, when the key is below 1, or on error. Returns -2 when more
    ''' than one row matches, so callers can tell ambiguity apart from absence. Example: two "Smith"
    ''' rows with no first name give -2.
    ''' </summary>
    Public Function Get_Key(ByVal lastnam As String, ByVal firstnam As String, ByVal mi As String) As Integer
        Dim stdnt_ky As Integer = -1
        Dim found_it As Integer = 0
        Dim sql, mid_init As String
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            sql = "SELECT Student_Key"
            ' The (Nolock) hint lets SQL Server read without taking shared locks, so uncommitted
            ' rows can be seen.
            sql &= " FROM " & TableName & " (Nolock)"
            sql &= " WHERE Last_Name = " & Prep_Fld(lastnam.Trim, 40)
            If firstnam.Trim.Length > 0 Then
                sql &= " AND First_Name = " & Prep_Fld(firstnam.Trim, 16)
                mid_init = Trim(mi)
                If mid_init.Length > 0 Then sql &= " AND Middle_Initial = " & Prep_Fld(mid_init, 16)
            End If
            dr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, sql)
            If dr.HasRows Then
                Do While dr.Read
                    If Not IsDBNull(CatchNullI(dr, 0)) Then
                        If found_it = 0 Then
                            stdnt_ky = CatchNullI(dr, 0)
                            ' A key below 1 counts as not found, but found_it still advances, so a
                            ' second matching row still produces -2.
                            If stdnt_ky < 1 Then stdnt_ky = -1
                        Else
                            stdnt_ky = -2
                            Exit Do
                        End If
                        found_it = found_it + 1
                    End If
                Loop
            End If
        Catch ex As Exception
            ' Sets -1 before the handler decides whether to rethrow, so a continued call reports
            ' "not found".
            stdnt_ky = -1
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.ReportAndExit, 235125,
                "Error when attempting to get Student record from database.",
                ex, "No remedy is available.", lclClsName & ":Get_Key")
            If rethrow Then Throw
        Finally
            ' The reader is closed on both the success and the error path.
            StartDB.DB_Access.CloseDataReader(dr)
        End Try
        Return stdnt_ky
    End Function
    ''' <summary>
    ''' Keys are partitioned by school: school n owns n*100000 through (n+1)*100000-1. The next key
    ''' is the highest key in that block plus one. Example: school 7 with a maximum of 700042
    ''' returns 700043.
    ''' </summary>
    Public Function Get_Next_Key() As Integer
        Dim sql As String
        Dim mx As Integer = StartDB.School_Number * 100000 + 1 'set default
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            'Get the highest key 
            sql = "SELECT Max(Student_key) AS MaxNo"
            sql &= " FROM " & TableName & " (Nolock)"
            sql &= " Where Student_Key Between " & (StartDB.School_Number * 100000).ToString
            sql &= " AND " & ((StartDB.School_Number + 1) * 100000 - 1).ToString
            dr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, sql)
            If dr.HasRows Then
                If dr.Read Then
                    If Not IsDBNull(CatchNullI(dr, 0)) Then
                        mx = CatchNullI(dr, 0) + 1
                        ' A result of 1 or less (for example a maximum read as 0) falls back to
                        ' the first key of the school's block, e.g. 700001.
                        If mx <= 1 Then mx = StartDB.School_Number * 100000 + 1
                    End If
                End If
            End If
        Catch ex As Exception
            ' On error the block's first key is used if the handler lets execution continue, so
            ' the key can collide with an existing row.
            mx = StartDB.School_Number * 100000 + 1
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.ReportAndExit, 235126,
                "Error determining next Student key.",
                ex, "No remedy is available.", lclClsName & ":Get_Next_Key")
            If rethrow Then Throw
        Finally
            StartDB.DB_Access.CloseDataReader(dr)
        End Try
        ' Final floor: with School_Number 0 the default is 1, which is raised to 1001, so no key
        ' below 1000 is returned.
        If mx < 1000 Then mx = 1001
        Return mx
    End Function

    ''' <summary>
    ''' Loads with dbtyp -1.
    ''' </summary>
    Public Function Get_Students(ByVal ky As Integer) As Integer
        Return Get_Students(ky, -1)
    End Function
    ''' <summary>
    ''' Clears the collection and reloads it, returning Load_col's result. A ky of 0 or less loads
    ''' every student, otherwise only that key. TableName is forced to "Students" during the load
    ''' and restored afterwards, and FetchTime marks the moment of the fetch.
    ''' </summary>
    Public Function Get_Students(ByVal ky As Integer, ByRef dbtyp As Short) As Integer
        Clear()
        Dim cls, sort As String
        If ky <= 0 Then
            cls = ""
        Else
            cls = "Student_Key = " & ky.ToString
        End If
        sort = TableName
        TableName = "Students"
        FetchTime = Now
        Get_Students = Load_col(cls, dbtyp)
        TableName = sort
    End Function

    ''' <summary>
    ''' A student needs a non-blank full name. The failure is reported with ReportAndContinue, the
    ''' constructed exception is thrown only if the handler asks, and otherwise False is returned.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As Student) As Boolean
        If rec.FullName.Trim.Length = 0 Then
            Dim ex As ArgumentOutOfRangeException =
                    New ArgumentOutOfRangeException("rec", "Student must have a name in order to be added to the database.")
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.ReportAndContinue, 235127,
                "No name provided in student record.",
                ex, "Enter at least the student's lastname.", lclClsName & ":RecordIsValid")
            If rethrow Then Throw ex
            Return False
        End If
        Return True
    End Function
    Public Overrides Sub WhenConnDropped(ByRef rec As Student)

    End Sub

End Class
''' <summary>
''' One row of the State_Immunizations table; field order here matches FillSQL, Text and
''' BuildUpdateStatement.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class St_Immun
    Implements IdbTable
    ''' <summary>
    ''' -1 marks an unassigned code; AssureKeyIsSet and RecordIsValid both treat codes of 0 or less
    ''' as missing.
    ''' </summary>
    Private lclImmuniz_Code As Short = -1
    Private lclImmuniz_Name As String = ""
    Private lclRequired As Boolean = False
    Private lclSeries As Short = 0
    Private lclBy_Age As Short = 6
    Private lclPresentation_Order As Short = 0

    Public Property By_Age As Short
        Get
            Return lclBy_Age
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclBy_Age = 0
            Else
                lclBy_Age = value
            End If
        End Set
    End Property

    Public Property Immuniz_Code As Short
        Get
            Return lclImmuniz_Code
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclImmuniz_Code = -1
            Else
                lclImmuniz_Code = value
            End If
        End Set
    End Property

    Public Property Immuniz_Name As String
        Get
            Return lclImmuniz_Name
        End Get
        Set(value As String)
            ' Trims and then caps the name at 20 characters; "  Polio  " is stored as "Polio".
            If IsDBNull(value) Then value = ""
            value = value.Trim
            If value.Length > 20 Then value = value.Substring(0, 20)
            lclImmuniz_Name = value
        End Set
    End Property

    Public Property Presentation_Order As Short
        Get
            Return lclPresentation_Order
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclPresentation_Order = 0
            Else
                lclPresentation_Order = value
            End If
        End Set
    End Property

    Public Property Required As Boolean
        Get
            Return lclRequired
        End Get
        Set(value As Boolean)
            If IsDBNull(value) Then
                lclRequired = False
            Else
                lclRequired = value
            End If
        End Set
    End Property
    Public Property Series As Short
        Get
            Return lclSeries
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                lclSeries = 0
            Else
                lclSeries = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Serializes the six fields in a fixed order; a comma delimiter is written as ", ". The setter
    ''' splits on delim, which must be exactly one character for Convert.ToChar, and silently
    ''' ignores input that does not split into exactly six parts.
    ''' </summary>
    Public Property Text(delim As String) As String
        Get
            Dim sb As New System.Text.StringBuilder
            Dim dlm As String
            If delim = "," Then
                dlm = delim & " "
            Else
                dlm = delim
            End If
            sb.Append(Prep_Fld(Immuniz_Code))
            sb.Append(dlm & Prep_Fld(Immuniz_Name))
            sb.Append(dlm & Prep_Fld(Required))
            sb.Append(dlm & Prep_Fld(Series))
            sb.Append(dlm & Prep_Fld(By_Age))
            sb.Append(dlm & Prep_Fld(Presentation_Order))
            Return sb.ToString
        End Get
        Set(value As String)
            Dim a As String() = value.Split(Convert.ToChar(delim))
            If a.GetUpperBound(0) = 5 Then
                Immuniz_Code = UnPrep_FldS(a(0))
                Immuniz_Name = UnPrep_FldC(a(1))
                Required = UnPrep_FldB(a(2))
                Series = UnPrep_FldS(a(3))
                By_Age = UnPrep_FldS(a(4))
                Presentation_Order = UnPrep_FldS(a(5))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns only the SET and WHERE part of an UPDATE; the code is the key and appears only in
    ''' WHERE, so the caller must prepend the UPDATE and table name.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sql As New System.Text.StringBuilder
        sql.Append(" SET Immuniz_Name = " & Prep_Fld(Immuniz_Name))
        sql.Append(", Required = " & Prep_Fld(Required))
        sql.Append(", Series = " & Prep_Fld(Series))
        sql.Append(", By_Age = " & Prep_Fld(By_Age))
        sql.Append(", Presentation_Order = " & Prep_Fld(Presentation_Order))
        sql.Append(" WHERE Immuniz_Code = " & Prep_Fld(Immuniz_Code))
        Return sql.ToString
    End Function
    ''' <summary>
    ''' Reader columns 0 to 5 must come in the order code, name, required, series, by age,
    ''' presentation order; values pass through the property setters, so the name is trimmed and
    ''' truncated.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        Immuniz_Code = CatchNullS(dr, 0)
        Immuniz_Name = CatchNullC(dr, 1)
        Required = CatchNullB(dr, 2)
        Series = CatchNullS(dr, 3)
        By_Age = CatchNullS(dr, 4)
        Presentation_Order = CatchNullS(dr, 5)
    End Sub
    ''' <summary>
    ''' Immunization rows have no child tables to load.
    ''' </summary>
    Public Sub GetSubData(dbTyp As Short) Implements IdbTable.GetSubData
    End Sub

End Class
''' <summary>
''' Collection of St_Immun over State_Immunizations, sorted by Presentation_Order, with support for
''' deleting rows removed from the list.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class St_Immunz
    Inherits GenericDBTableWithDeletes(Of St_Immun)

    Private rethrow As Boolean
    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

    Public Sub New
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
            ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
            ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "St_Immunz"
        TableName = "State_Immunizations"
        ObjType = "State Immunization"
        DfltSortOrder = "Presentation_Order"
        NeedKey = True
        Mirror = False
        IgnoreInvalidRecs = False  'we need to know if we've reached eof
    End Sub

    ''' <summary>Adds key if missing</summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As St_Immun) As Integer
        ' The code comes from Get_Next_Key, which scans only the loaded collection; returns 0 when
        ' the record already had a code.
        Dim x As Integer = 0
        If rec.Immuniz_Code <= 0 Then
            x = Get_Next_Key()
            rec.Immuniz_Code = x
        End If
        Return x
    End Function
    ''' <summary>
    ''' Uses nextKy only for a record without a code; nextKy 0 falls back to the collection-based
    ''' key.
    ''' </summary>
    Public Overrides Function AssureKeyIsSet(ByRef rec As St_Immun, ByVal nextKy As Integer) As Integer
        Dim x As Integer = 0
        If rec.Immuniz_Code <= 0 Then
            If nextKy = 0 Then
                x = AssureKeyIsSet(rec)
            Else
                rec.Immuniz_Code = nextKy
                x = nextKy
            End If
        End If
        Return x
    End Function

    ''' <summary>
    ''' Deletes every table row whose code is not in the collection, which syncs the table to the
    ''' list. Example: codes 3 and 15 give "Delete From State_Immunizations Where Immuniz_Code Not
    ''' IN(3, 15)". An empty collection yields an empty string, and Ky is not used.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
        Dim db_sql As New System.Text.StringBuilder
        If Me.Count = 0 Then
            'nothin' to update/add in any event
            If Ky > 0 Then
                'determine if we need to delete a record that wasn't in the collection
                'Because the collection is empty. Just build the statement here.
            End If
        Else
            db_sql.Append("Delete From " & lclTableName)
            db_sql.Append(" Where Immuniz_Code Not IN(")
            For i As Integer = 0 To Me.Count - 1
                If i > 0 Then db_sql.Append(", ")
                db_sql.Append(Me.Item(i).Immuniz_Code.ToString)
            Next
            db_sql.Append(")")
        End If
        Return db_sql.ToString
    End Function
    ''' <summary>
    ''' Copies field by field into a new object. An out-of-range index returns a default St_Immun
    ''' with code -1, not Nothing.
    ''' </summary>
    Public Function Copy(ByVal Index As Integer) As St_Immun
        Dim x As St_Immun = Nothing
        Try
            x = New St_Immun
            If Index >= 0 And Index < Count() Then
                With Item(Index)
                    x.Immuniz_Code = .Immuniz_Code
                    x.Immuniz_Name = .Immuniz_Name
                    x.Required = .Required
                    x.Series = .Series
                    x.By_Age = .By_Age
                    x.Presentation_Order = .Presentation_Order
                End With
            End If
        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.ReportAndExit, 235057,
                "Error copying data.",
                ex, "No remedy is available.", lclClsName & ":Copy")
            If rethrow Then Throw
        End Try
        Return x
    End Function
    Public Shadows Function Count() As Integer
        Return MyBase.Count
    End Function
    ''' <summary>
    ''' The string-keyed overloads forward with Integer literals 0, 0, which resolves to the
    ''' all-Integer overload and discards key2 and key3.
    ''' </summary>
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As Integer, ByVal key3 As String)
        DB_Delete(dbtyp, key1, 0, 0)
    End Sub
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As Integer)
        DB_Delete(dbtyp, key1, 0, 0)
    End Sub
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As String)
        DB_Delete(dbtyp, key1, 0, 0)
    End Sub
    ''' <summary>
    ''' A ky of 0 or less adds no WHERE clause, so the whole table is deleted.
    ''' </summary>
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal ky As Integer, ByVal key2 As Integer, ByVal key3 As Integer)
        Try
            Dim sql As String = "DELETE FROM " & lclTableName
            If ky > 0 Then sql &= " WHERE Immuniz_Code = " & ky.ToString
            DB_Delete_Sub(dbtyp, sql, ky, key2, key3)
        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.ReportAndExit, 235058,
                "Error deleting records from database.",
                ex, "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
    End Sub
    Public Overrides Sub DB_Add_SubTables(dbtyp As Short, ByRef rec As St_Immun)
    End Sub
    Public Overrides Sub DB_Update_SubTables(dbtyp As Short, ByRef rec As St_Immun)
    End Sub
    ''' <summary>
    ''' Linear scan; returns the first index with that code, or -1.
    ''' </summary>
    Public Function Find_Index(ByVal ky As Integer) As Integer
        Find_Index = -1
        For i As Integer = 0 To Me.Count - 1
            If Item(i).Immuniz_Code = ky Then
                Find_Index = i
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Name match ignores case, both by uppercasing and by Option Compare Text. The search name is
    ''' not trimmed, so stored names, trimmed and capped at 20 characters, will not match a padded
    ''' or longer input. Returns 0 when not found.
    ''' </summary>
    Public Function Get_Immunz_Code(ByVal imm_nam As String) As Short
        Dim ky As Integer = 0
        Get_Immunz_Code = 0
        imm_nam = imm_nam.ToUpper
        For ky = 0 To Me.Count - 1
            With Item(ky)
                If .Immuniz_Name.ToUpper = imm_nam Then
                    Get_Immunz_Code = .Immuniz_Code
                    Exit For
                End If
            End With
        Next
    End Function
    ''' <summary>
    ''' Returns "" when no loaded row has that code.
    ''' </summary>
    Public Function Get_Name(ByVal ky As Short) As String
        Get_Name = ""
        For i As Integer = 0 To Me.Count - 1
            If Item(i).Immuniz_Code = ky Then
                Get_Name = Item(i).Immuniz_Name
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Takes the highest code modulo 1000 among loaded rows and applies a floor of 14, then adds
    ''' one. Example: codes 5, 1016 and 20 reduce to 5, 16 and 20, giving 21; an empty list gives
    ''' 15.
    ''' </summary>
    Public Function Get_Next_Key() As Short
        Dim ky As Integer = 0
        Get_Next_Key = 0
        For ky = 0 To Me.Count - 1
            With Item(ky)
                If Get_Next_Key < .Immuniz_Code Mod 1000 Then Get_Next_Key =
                        .Immuniz_Code Mod 1000
            End With
        Next
        If Get_Next_Key < 14 Then Get_Next_Key = 14             '14 base state Ims in DOE
        Return Get_Next_Key + 1
    End Function
    ''' <summary>
    ''' A new row keeps the default code -1 and fails this check until a key has been assigned.
    ''' </summary>
    Public Overrides Function RecordIsValid(ByRef rec As St_Immun) As Boolean
        Return (rec.Immuniz_Name.Trim.Length > 0 AndAlso rec.Immuniz_Code > 0)
    End Function

    Public Overrides Sub WhenConnDropped(ByRef rec As St_Immun)

    End Sub

End Class
