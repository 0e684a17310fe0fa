Option Compare Text

#Region " Imports "

#End Region

''' <summary>
''' Collection of contact links read from and written to the Contact_Keys table, normally all
''' for one source.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class ContLinks
    Inherits GenericDBTableWithDeletes(Of ContLink)

#Region " Local vars and properties"

    Private rethrow As Boolean
    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

#End Region

#Region " Constructors"

    Public Sub New()

        Call InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder,
                           lclNeedKey, lclMirror, lclIgnoreInvalidRecs)

    End Sub

    Friend Overrides Sub InitLocalVars(
                        ByRef ClsName As String, ByRef TableName As String,
                        ByRef ObjType As String, ByRef DfltSortOrder As String,
                        ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
                        ByRef IgnoreInvalidRecs As Boolean)

        ClsName = "ContLinks"
        ' The table name differs from the class name.
        TableName = "Contact_Keys"
        ObjType = "Contact Key"
        DfltSortOrder = "Source_Key, Source_Type, Contact_Type"
        NeedKey = True
        IgnoreInvalidRecs = True

    End Sub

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
    Public Overrides Function AssureKeyIsSet(ByRef rec As ContLink) As Integer

        Dim ContactObj As New Contacts
        Dim rtnValue As Integer = 0

        Try

            ' The linked contact has no key yet. Take one from the Contacts band and insert
            ' the contact row, so the link points at an existing contact.
            If rec.ContactData.Contact_Key < 1 Then
                Dim NewKy As Integer = ContactObj.Get_Next_Key()
                rec.ContactData.Contact_Key = NewKy
                Call ContactObj.DB_AddRec(rec.ContactData)
                rtnValue = NewKy
            Else
                If (Not StartDB.DB_Access.RowsExist(StartDB.NA_Globals.DBType,
                                                    "Contacts", "Contact_Key = " & rec.ContactData.Contact_Key.ToString)) Then
                    Call ContactObj.DB_AddRec(rec.ContactData)
                Else
                    Call ContactObj.DB_UpdRec(rec.ContactData)
                End If
            End If
            ' The link always takes its key from the contact, so the two keys stay in step.
            rec.Contact_Key = rec.ContactData.Contact_Key

        Catch e As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                            Error_Handler.ErrActions.Toss, 235073,
                            "Error adding/updating Contact Link records in database.", e,
                            "No remedy is available.", lclClsName & ":AssureKeyIsSet")
            If rethrow Then Throw
            ' A swallowed error returns 0, though the contact may already hold a new key.
            rtnValue = 0
        Finally
        End Try

        Return rtnValue

    End Function

    '--------------------------------------------------------------------------------
    ' IdbTables::AssureKeyIsSet
    '
    ' Take the passed record, assuring its key value is greater than 0. If not, assign
    '   it a nextKy value passed in or get the next available key from the database and
    '   set the record's key property to the returned value.
    ' Returns: If DB was updated, returns the next key value when successful, 0 when not
    '--------------------------------------------------------------------------------
    Public Overrides Function AssureKeyIsSet(ByRef rec As ContLink, ByVal nextKy As Integer) As Integer

        Dim ContactObj As New Contacts
        Dim rtnValue As Integer = 0

        Try

            ' A nextKy of 0 delegates to the one-argument overload, which also sets
            ' rec.Contact_Key.
            If nextKy = 0 Then
                rtnValue = AssureKeyIsSet(rec)
            Else
                If rec.ContactData.Contact_Key < 1 Then
                    rec.ContactData.Contact_Key = nextKy
                    Call ContactObj.DB_AddRec(rec.ContactData)
                    rtnValue = nextKy
                Else
                    If (Not StartDB.DB_Access.RowsExist(StartDB.NA_Globals.DBType,
                                                        "Contacts", "Contact_Key = " & rec.ContactData.Contact_Key.ToString)) Then
                        Call ContactObj.DB_AddRec(rec.ContactData)
                    Else
                        Call ContactObj.DB_UpdRec(rec.ContactData)
                    End If
                End If
                ' Only this branch needs it; the delegated call sets the key itself.
                rec.Contact_Key = rec.ContactData.Contact_Key

            End If

        Catch e As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                            Error_Handler.ErrActions.Toss, 235073,
                            "Error adding/updating Contact Link records in database.", e,
                            "No remedy is available.", lclClsName & ":AssureKeyIsSet")
            If rethrow Then Throw
            rtnValue = 0
        Finally
        End Try

        Return rtnValue

    End Function

    '--------------------------------------------------------------------------------
    ' IdbTable:BuildDeleteStatement
    '   Builds a Delete SQL statement and returns it as a string value
    ' Inputs:	1) Ky - If provided, uses internal Collection to build Not exists 
    '             statement
    '--------------------------------------------------------------------------------
    Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String

        Dim SQLStr As New System.Text.StringBuilder
        Dim SQLreturn As String

        If Me.Count = 0 Then
            ' With no links held, a positive Ky deletes every link of that source key,
            ' whatever its Source_Type. A Ky of 0 or less returns an empty string.
            If Ky > 0 Then
                SQLStr.Append("Delete From " & Me.lclTableName)
                SQLStr.Append(" Where Source_Key = " & Ky.ToString)

            Else
            End If

        Else
            SQLStr.Append("Delete From " & Me.lclTableName)
            ' Source_Key comes from the first item, so every link held is assumed to belong to
            ' the same source.
            SQLStr.Append(" Where Source_Key = " & Me(0).Source_Key.ToString)
            SQLStr.Append(" And Not (")
            Dim weHaveMore As Boolean = False
            For i As Integer = 0 To Count - 1
                Dim tempCL As ContLink = Me(i)
                ' Links without a positive Contact_Key are left out of the keep list, so
                ' matching rows are deleted.
                If tempCL.Contact_Key > 0 Then
                    If weHaveMore Then
                        SQLStr.Append(" OR ")
                    Else
                        weHaveMore = True
                    End If
                    SQLStr.Append("(Source_Type = " & GenDB.Prep_Fld(tempCL.Source_Type))
                    SQLStr.Append(" And Contact_Type = " & GenDB.Prep_Fld(tempCL.Contact_Type))
                    SQLStr.Append(" And Contact_Key = " & GenDB.Prep_Fld(tempCL.Contact_Key) & ")")
                End If
                tempCL = Nothing
            Next
            SQLStr.Append(")")

        End If

        SQLreturn = SQLStr.ToString
        ' When no link qualified, the text ends in " And Not ()". Those 11 characters are cut,
        ' which leaves a delete of every row for the source key.
        If SQLreturn.EndsWith("Not ()", StringComparison.InvariantCultureIgnoreCase) Then SQLreturn = _
              SQLreturn.Substring(0, SQLreturn.Length - 11)
        Return SQLreturn

    End Function

    '--------------------------------------------------------------------------------
    ' ContLinks::Copy
    '
    ' Perform a deep copy of local collection to a new collection object.
    ' Returns: New, copied collection object
    '--------------------------------------------------------------------------------
    Public Function Copy() As ContLinks

        Copy = New ContLinks
        For i As Integer = 0 To Me.Count - 1
            Copy.Add(Me.Item(i).Copy)
        Next

    End Function

    '--------------------------------------------------------------------------------
    ' ContLinks::Count
    '
    ' Return the number of records in the internal collection to the caller.
    ' Returns: The integer number of records in the collection
    '--------------------------------------------------------------------------------
    Public Function Count() As Integer

        Return MyBase.Count

    End Function

    '--------------------------------------------------------------------------------
    'GenericDBTables:DB_Delete (Overload 1)
    '   Builds a Delete SQL statement for the passed values, then calls the 
    '     DB_Delete_Sub to execute it
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As Integer, ByVal key3 As Integer)
        ' Integer key2 and key3 become "", which the four-string overload treats as "no
        ' filter".
        DB_Delete(dbtyp, key1, "", "")
    End Sub

    '--------------------------------------------------------------------------------
    'GenericDBTables:DB_Delete (Overload 2)
    '   Builds a Delete SQL statement for the passed values, then calls the 
    '     DB_Delete_Sub to execute it
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As Integer, ByVal key3 As String)
        ' Integer key2 becomes "", so only key3 narrows the delete.
        DB_Delete(dbtyp, key1, "", key3)
    End Sub

    '--------------------------------------------------------------------------------
    'GenericDBTables:DB_Delete (Overload 3)
    '   Builds a Delete SQL statement for the passed values, then calls the 
    '     DB_Delete_Sub to execute it
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As Integer)
        ' Integer key3 becomes "", so only key2 narrows the delete.
        DB_Delete(dbtyp, key1, key2, "")
    End Sub

    '--------------------------------------------------------------------------------
    'ContLinks:DB_Delete (Overload 4)
    '   Builds a Delete SQL statement for the passed values, then calls the 
    '     DB_Delete_Sub to execute it
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal src_ky As Integer, ByVal src_typ As String, ByVal cont_typ As String)

        Try

            Dim SQLStr As String = "DELETE FROM " & Me.lclTableName
            SQLStr &= " WHERE Source_key = " & src_ky.ToString
            ' A blank type adds no filter, which widens the delete to every type for the
            ' source key.
            If src_typ.Trim.Length > 0 Then SQLStr &= " AND Source_Type = " & GenDB.Prep_Fld(src_typ, 1)
            If cont_typ.Trim.Length > 0 Then SQLStr &= " AND Contact_Type = " & GenDB.Prep_Fld(cont_typ, 12)

            Call DB_Delete_Sub(dbtyp, SQLStr, src_ky, src_typ, cont_typ)

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                            Error_Handler.ErrActions.Toss, 235076,
               "Error deleting records from database.", ex,
               "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    'GenericDBTables::DB_Add_SubTables
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As ContLink)

        Dim ContactObj As New Contacts

        Try
            ' Contacts without a positive key are skipped here; AssureKeyIsSet inserts those.
            If rec.ContactData.Contact_Key > 0 Then
                Call ContactObj.DB_AddRec(rec.ContactData, dbtyp)
            End If

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                        Error_Handler.ErrActions.Toss, 235136,
                        "Error updating Contact Link record in database.", ex,
                        "No remedy is available.", lclClsName & ":DB_Update_SubTables")
            If rethrow Then Throw
        Finally
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    'GenericDBTables::DB_Update_SubTables
    '--------------------------------------------------------------------------------
    Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As ContLink)

        Dim ContactObj As New Contacts

        Try
            ' Contacts without a positive key are skipped; there is no row to update.
            If rec.ContactData.Contact_Key > 0 Then
                Call ContactObj.DB_UpdRec(rec.ContactData, dbtyp)
            End If

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                        Error_Handler.ErrActions.Toss, 235136,
                        "Error updating Contact Link record in database.", ex,
                        "No remedy is available.", lclClsName & ":DB_Update_SubTables")
            If rethrow Then Throw
        Finally
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    'ContLinks::Get_Index
    '   This function returns the index in the collection of a matching record
    ' Inputs:		1) typ - key for which to search
    ' Returns:	collection's index value
    '--------------------------------------------------------------------------------
    Public Function Get_Index(ByVal typ As String) As Integer

        ' Returns -1 when there is no match, and the first match otherwise. Under Option
        ' Compare Text the comparison ignores case.
        Get_Index = -1
        For i As Integer = 0 To Count() - 1
            If typ = Item(i).Contact_Type Then
                Get_Index = i
                Exit For
            End If
        Next
        Return Get_Index

    End Function

    '--------------------------------------------------------------------------------
    'ContLinks::GetLinks
    '   This function populates the caller's object with the values from the correct
    '   row in the Contact_Keys table
    ' Returns:	the number of records read
    '--------------------------------------------------------------------------------
    Public Function Get_Links(ByVal src_ky As Integer, ByVal src_typ As String) As Integer

        Return Get_Links(src_ky, src_typ, -1)

    End Function

    '--------------------------------------------------------------------------------
    'ContLinks::GetLinks
    '   This function populates the caller's object with the values from the correct
    '   row in the Contact_Keys table
    ' Returns:	the number of records read
    '--------------------------------------------------------------------------------
    Public Function Get_Links(ByVal src_ky As Integer, ByVal src_typ As String, ByVal dbtyp As Short) As Integer

        Dim SQLStr As String = ""

        Try

            Call Me.Clear

            ' -1 selects the configured database type.
            If dbtyp = -1 Then dbtyp = StartDB.NA_Globals.DBType

            SQLStr = "Source_key = " & src_ky.ToString
            SQLStr &= " AND Source_Type = " & GenDB.Prep_Fld(src_typ, 1)
            ' The order clause travels inside the filter string passed to Load_col. It sorts
            ' by Contact_Type descending; Sort can reorder the result afterwards.
            SQLStr &= " Order By Contact_Type Desc"
            Return Me.Load_col(SQLStr, dbtyp)

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                        Error_Handler.ErrActions.Toss, 235077,
               "Error reading records from database.", ex,
               "No remedy is available.", lclClsName & ":Get_Alerts")
            If rethrow Then Throw
            ' A swallowed error returns 0, the same as no links found.
            Return 0
        End Try

    End Function

    '--------------------------------------------------------------------------------
    ' GenericDBTables::RecordIsValid
    '--------------------------------------------------------------------------------
    Public Overrides Function RecordIsValid(ByRef rec As ContLink) As Boolean

        ' Only the linked contact's FullName is checked. The link's own keys and types are
        ' not.
        Return (Not rec.ContactData.FullName.Trim.Length <= 0)

    End Function

    '--------------------------------------------------------------------------------
    'ContLinks::Sort
    '--------------------------------------------------------------------------------
    Public Sub Sort(ByVal meth As Short)

        ' Rebuilds the collection in the fixed type order below, keeping only the first link
        ' of each listed type. Links of an unlisted type, including "", are dropped. Father,
        ' Mother, Mother, Doctor becomes Mother, Father, Doctor.
        Dim lookfor As String
        Dim numitems, i, j As Integer
        Dim lclSortList(10) As String
        Dim lclTempcoll As List(Of ContLink) = Nothing

        numitems = Me.Count()

        ' With fewer than two links the collection is left as it is.
        If numitems >= 2 Then

            'The first ten places are the contact types we want first in order
            If meth < 10 Then

                'Fill the sort array
                lclSortList(0) = "MOTHER"
                lclSortList(1) = "FATHER"
                lclSortList(2) = "GUARDIAN"
                lclSortList(3) = "EMERGENCY"
                lclSortList(4) = "EMERGENCY+"
                lclSortList(5) = "DOCTOR"
                lclSortList(6) = "DENTIST"
                lclSortList(7) = "HOSPITAL"
                lclSortList(8) = "SPECIALIST"
                lclSortList(9) = "OTHER"
                lclSortList(10) = "TEACHER"

                lclTempcoll = New List(Of ContLink)
                For j = lclSortList.GetLowerBound(0) To lclSortList.GetUpperBound(0)
                    lookfor = lclSortList(j)
                    For i = 0 To Me.Count - 1
                        ' Option Compare Text already ignores case here; ToUpper makes the
                        ' upper-case list explicit.
                        If lookfor = Me.Item(i).Contact_Type.ToUpper Then
                            lclTempcoll.Add(Item(i))
                            Exit For
                        End If
                    Next
                Next

            End If
            If lclTempcoll Is Nothing Then Exit Sub
            ' The same ContLink objects are re-added, not copies.
            Me.Clear()
            For i = 0 To lclTempcoll.Count - 1
                Me.Add(lclTempcoll(i))
            Next

        End If

    End Sub

    '--------------------------------------------------------------------------------
    ' GenericDBTables::WhenConnDropped
    '--------------------------------------------------------------------------------
    Public Overrides Sub WhenConnDropped(ByRef rec As ContLink)

    End Sub

#End Region

End Class
