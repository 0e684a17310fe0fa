' Contacts is a collection of Contact records bound to the Contacts table, built on a generic
' table base that supplies row loading, adding, updating and the shared delete helper.
' Get_Contacts clears the collection and reloads it with the rows for one contact key, stamping
' FetchTime as it does. New keys come from Get_Next_Key, which hands them out from a block of
' 100000 reserved for the current school, and the AssureKeyIsSet overloads call it when a record
' has no key yet. Delete SQL removes either a single key or every Contacts row whose key is not
' held in the collection.
#Region " Imports "

#End Region

<System.Runtime.InteropServices.ComVisible(False)>
Public Class Contacts
    Inherits GenericDBTableWithDeletes(Of Contact)
    Public Const TblName As String = "CONTAX"   'the flag Student.Modified knows this table by

#Region " Local vars and properties"

    ''' <summary>
    ''' Holds the error handler's verdict: when True the caught exception is re-thrown, otherwise
    ''' the method falls through to its fallback result.
    ''' </summary>
    Private rethrow As Boolean
    Private lclClsName As String
    ''' <summary>
    ''' Set by InitLocalVars in the constructor and used as the table name in every DELETE statement
    ''' built here.
    ''' </summary>
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

    ''' <summary>
    ''' Time of the most recent load, reset by the constructor and by each Get_Contacts call.
    ''' </summary>
    Private lclFetchTime As DateTime

#End Region

#Region " Constructors"

    Public Sub New()

        ' The private fields are passed ByRef so the override fills them; Mirror is not assigned
        ' there and keeps its default of False.
        Call InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder,
                           lclNeedKey, lclMirror, lclIgnoreInvalidRecs)

        lclFetchTime = DateTime.Now

    End Sub

    Friend Overrides Sub InitLocalVars(
                       ByRef ClsName As String, ByRef TableName As String,
                       ByRef ObjType As String, ByRef DfltSortOrder As String,
                       ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
                       ByRef IgnoreInvalidRecs As Boolean)

        ClsName = "Contacts"
        TableName = "Contacts"
        ObjType = "Contact"
        DfltSortOrder = "Last_Name, First_Name, Middle_Initial"
        NeedKey = True
        IgnoreInvalidRecs = True

    End Sub

#End Region

#Region " Properties"

    '--------------------------------------------------------------------------------
    ' Contacts::FetchTime Property Let
    '--------------------------------------------------------------------------------
    Public Property FetchTime As DateTime
        Get
            Return lclFetchTime
        End Get
        Set(ByVal Value As DateTime)
            If IsDBNull(Value) Then
                lclFetchTime = DateTime.Now
                Exit Property
            End If
            lclFetchTime = Value
        End Set
    End Property

#End Region

#Region " Methods"

    '--------------------------------------------------------------------------------
    ' IdbTables::AssureKeyIsSet
    '
    ' Take the passed record, assuring its key value is greater than 0. If not, get
    '   the next available key from the database and set the record's key property
    '   to the returned value.
    ' Returns: If DB was updated, returns the next key value when successful, 0 when not
    '--------------------------------------------------------------------------------
    Public Overrides Function AssureKeyIsSet(ByRef rec As Contact) As Integer

        Dim KeyValue As Integer
        Dim NewRecCreated As Integer = 0

        ' Only a key of zero or less is replaced; a positive key is kept and the function returns
        ' 0 to say no new key was issued.
        KeyValue = rec.Contact_Key
        If KeyValue <= 0 Then
            ' A database round trip, so the key is the block's current maximum plus one at the
            ' time of the call.
            KeyValue = Me.Get_Next_Key()
            rec.Contact_Key = KeyValue
            NewRecCreated = KeyValue
        End If
        Return NewRecCreated

    End Function

    '-----------------------------------------------------------------------------------
    ' IdbTables::AssureKeyIsSet
    '
    ' Take the passed record, assuring its key value is greater than 0. If not, assign
    '   it a nextKy value passed in or get the next available key from the database and
    '   set the record's key property to the returned value.
    ' Returns: If DB was updated, returns the next key value when successful, 0 when not
    '-----------------------------------------------------------------------------------
    Public Overrides Function AssureKeyIsSet(ByRef rec As Contact, ByVal nextKy As Integer) As Integer

        Dim NewRecCreated As Integer = 0

        ' A record that already has a positive key is left alone and 0 is returned, whatever
        ' nextKy holds.
        If rec.Contact_Key > 0 Then Return NewRecCreated

        ' A nextKy of 0 means no key was supplied, so a key is fetched from the database; any
        ' other value is taken as the key without checking it.
        If nextKy = 0 Then
            NewRecCreated = AssureKeyIsSet(rec)
        Else
            rec.Contact_Key = nextKy
            NewRecCreated = nextKy
        End If
        Return NewRecCreated

    End Function

    '--------------------------------------------------------------------------------
    ' IdbTable:BuildDeleteStatement
    '   Builds a Delete SQL statement and returns it as a string value
    ' Inputs:	1) Ky - If provided, uses internal Collection to build Not exists 
    '             statement
    '--------------------------------------------------------------------------------
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String

        Dim SQLStr As New System.Text.StringBuilder

        ' With an empty collection the result is an empty string for any Ky, so nothing is built
        ' to delete.
        If Me.Count = 0 Then
            If Ky <= 0 Then
            Else
            End If

        Else
            ' Keys 1200001 and 1200005 give "Delete From Contacts Where Contact_Key Not IN("
            ' followed by both keys as formatted by GenDB.Prep_Fld, separated by ", ", and then
            ' ")". There is no other filter, so every row of the table outside the list matches.
            SQLStr.Append("Delete From " & Me.lclTableName)
            SQLStr.Append(" Where Contact_Key Not IN(")
            For i As Integer = 0 To Me.Count - 1
                If i > 0 Then SQLStr.Append(", ")
                SQLStr.Append(GenDB.Prep_Fld(Me.Item(i).Contact_Key))
            Next
            SQLStr.Append(")")

        End If

        Return SQLStr.ToString

    End Function

    Public Function Copy() As Contacts

        ' Each Contact is copied through its own Copy; the new collection's FetchTime is the time
        ' of the copy, not the original's.
        Copy = New Contacts
        For i As Integer = 0 To Me.Count - 1
            Copy.Add(Me.Item(i).Copy)
        Next

    End Function

    ''' <summary>
    ''' Returns the base collection's count.
    ''' </summary>
    Public Function Count() As Integer

        Return MyBase.Count

    End Function

    '--------------------------------------------------------------------------------
    'GenericDBTables:DB_Delete (Overload 1)
    '   Builds a Delete SQL statement for the passed values, then calls the 
    '     DB_Delete_Sub to execute it
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As Integer, ByVal key3 As String)
        ' Overloads 1 to 3 all forward to overload 4 with key2 and key3 set to 0, so only the
        ' contact key decides which row is deleted.
        DB_Delete(dbtyp, key1, 0, 0)
    End Sub

    '--------------------------------------------------------------------------------
    'GenericDBTables:DB_Delete (Overload 2)
    '   Builds a Delete SQL statement for the passed values, then calls the 
    '     DB_Delete_Sub to execute it
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As Integer)
        DB_Delete(dbtyp, key1, 0, 0)
    End Sub

    '--------------------------------------------------------------------------------
    'GenericDBTables:DB_Delete (Overload 3)
    '   Builds a Delete SQL statement for the passed values, then calls the 
    '     DB_Delete_Sub to execute it
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As String)
        DB_Delete(dbtyp, key1, 0, 0)
    End Sub

    '--------------------------------------------------------------------------------
    'GenericDBTables:DB_Delete (Overload 4)
    '   Builds a Delete SQL statement for the passed values, then calls the 
    '     DB_Delete_Sub to execute it
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal cont_ky As Integer, ByVal key2 As Integer, ByVal key3 As Integer)

        Try
            ' Deletes by Contact_Key alone; a key with no row simply deletes nothing.
            Dim SQLStr As String = "DELETE FROM " & Me.lclTableName
            SQLStr &= " WHERE Contact_Key = " & cont_ky.ToString

            Call DB_Delete_Sub(dbtyp, SQLStr, cont_ky, key2, key3)

        Catch ex As Exception
            ' HandleError decides whether to rethrow; if it returns False the failure is swallowed
            ' and the caller gets no sign of it.
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                            Error_Handler.ErrActions.Toss, 235070,
               "Error deleting records from database.", ex,
               "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    ' GenericDBTables::DB_Add_SubTables
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As Contact)

    End Sub

    '--------------------------------------------------------------------------------
    ' GenericDBTables::DB_Update_SubTables
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As Contact)

    End Sub

    '--------------------------------------------------------------------------------
    ' Contacts::Get_Contacts
    '--------------------------------------------------------------------------------
    Public Function Get_Contacts(ByRef cont_ky As Integer) As Integer

        ' -1 asks the main overload to use the global database type.
        Return Get_Contacts(cont_ky, -1)

    End Function

    '--------------------------------------------------------------------------------
    ' Contacts::Get_Contacts
    '--------------------------------------------------------------------------------
    Public Function Get_Contacts(ByRef cont_ky As Integer, ByRef dbtyp As Short) As Integer

        Try

            ' Clearing first means the collection reflects only this query, and stays empty if the
            ' load fails.
            Call Me.Clear

            ' dbtyp is ByRef, so a caller's variable holding -1 comes back set to the global
            ' database type.
            If dbtyp = -1 Then dbtyp = StartDB.NA_Globals.DBType

            Dim SQLStr As String = "Contact_Key = " & cont_ky.ToString

            ' Stamped before the load, so the time marks the start of the read.
            Me.FetchTime = DateTime.Now
            ' The where-clause matches a single key, and callers such as ContLink.Get_Data treat a
            ' return of exactly 1 as found.
            Return Me.Load_col(SQLStr, dbtyp)

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                        Error_Handler.ErrActions.Toss, 235071,
               "Error reading records from database.", ex,
               "No remedy is available.", lclClsName & ":Get_Alerts")
            If rethrow Then Throw
            Return 0
        End Try

    End Function

    '--------------------------------------------------------------------------------
    ' Contacts::Get_Index
    '--------------------------------------------------------------------------------
    Public Function Get_Index(ByRef ky As Integer) As Integer

        ' Linear search that returns the first matching index, or -1 when no record has that key.
        Get_Index = -1

        For i As Integer = 0 To Me.Count - 1
            If ky = Me.Item(i).Contact_Key Then
                Get_Index = i
                Exit For
            End If
        Next

    End Function

    '--------------------------------------------------------------------------------
    ' Contacts::Get_Next_Key
    '--------------------------------------------------------------------------------
    Public Function Get_Next_Key() As Integer

        ' Keys are partitioned by school: school 12 owns 1200000 to 1299999, and 1200001 is the
        ' fallback when nothing better is found.
        Dim temp As Integer = (StartDB.School_Number * 100000) + 1
        Dim SQLStr As String
        Dim dr As SqlClient.SqlDataReader = Nothing

        Try
            ' The NOLOCK hint lets the MAX read go ahead without waiting on locks held by other
            ' sessions.
            SQLStr = "SELECT Max(Contact_key) AS MaxKey FROM Contacts (Nolock) Where"
            SQLStr &= " Contact_key Between " & (StartDB.School_Number * 100000).ToString
            SQLStr &= " AND " & ((StartDB.School_Number + 1) * 100000 - 1).ToString
            dr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, SQLStr)

            If dr.HasRows Then
                If dr.Read Then
                    If Not IsDBNull(GenDB.CatchNullI(dr, 0)) Then
                        ' A maximum of 1200041 gives 1200042.
                        temp = GenDB.CatchNullI(dr, 0) + 1
                        ' A maximum that reads as 0 gives 1, which is replaced by the first key of
                        ' the school's block.
                        If temp <= 1 Then temp = StartDB.School_Number * 100000 + 1
                    End If
                End If
            End If
        Catch e As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                            Error_Handler.ErrActions.Toss, 235072,
               "Error retrieving data from Contacts table.", e,
                 "No remedy is available.", lclClsName & ":Get_Next_Key")
            If rethrow Then Throw
        Finally
            ' The reader is closed here whether the read succeeded or threw.
            StartDB.DB_Access.CloseDataReader(dr)
        End Try

        ' If an error was swallowed, the block's first key is returned.
        Return temp

    End Function

    '--------------------------------------------------------------------------------
    ' GenericDBTables::RecordIsValid
    '--------------------------------------------------------------------------------
    Public Overrides Function RecordIsValid(ByRef rec As Contact) As Boolean

        ' A record is valid only with a non-blank last name and a positive key, so a record with
        ' blank Last_Name or key 0 fails.
        Return (Not rec.Last_Name.Trim.Length <= 0) AndAlso (Not rec.Contact_Key <= 0)

    End Function

    '--------------------------------------------------------------------------------
    ' GenericDBTables::WhenConnDropped
    '--------------------------------------------------------------------------------
    Public Overrides Sub WhenConnDropped(ByRef rec As Contact)

    End Sub

#End Region

End Class
