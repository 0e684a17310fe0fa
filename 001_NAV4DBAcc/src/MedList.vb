Option Compare Text
Option Strict On

<System.Runtime.InteropServices.ComVisible(False)>
Public Class MedsList
    Inherits GenericDBTableWithDeletes(Of MedItem)

    'Local error-handling flag
    Private rethrow As Boolean

    'Class level variables
    Private lclClsName As String
    Private lclTableName As String
    Private lclObjType As String
    Private lclDfltSortOrder As String
    Private lclNeedKey As Boolean
    Private lclMirror As Boolean
    Private lclIgnoreInvalidRecs As Boolean

    '*******************************************************************
    'Rtn: MedsList
    '
    'Args:      None
    '
    'Returns:   Nothing
    '*******************************************************************
    Public Sub New
        ' The settings are filled by reference, and every method that builds SQL or error text
        ' reads them, so this must run first.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
    End Sub

    '*****************************************************************
    'Routine: InitLocalVars
    'Args: References to the class-level settings to be initialized
    'Returns: None
    'Calls: None
    'Called by: (class constructor)
    '*****************************************************************
    Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
                                       ByRef ObjType As String, ByRef DfltSortOrder As String,
                                       ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
                                       ByRef IgnoreInvalidRecs As Boolean)
        ClsName = "MedsList"
        TableName = "MedsList"
        ObjType = "Medication"
        DfltSortOrder = "Presentation_Order"
        NeedKey = True
        Mirror = False
        IgnoreInvalidRecs = False
    End Sub

    '*****************************************************************
    'Routine: AssureKeyIsSet
    '
    'Args:      rec - a MedItem object for which to set the medication key.
    '
    'Returns:   The value assigned to the medication key field.
    '
    'Purpose: This method insures that the medication key field has
    '         been set to something other than zero. 
    '*****************************************************************
    Public Overrides Function AssureKeyIsSet(ByRef rec As MedItem) As Integer
        Dim Ky As Integer

        ' Returns 0 when the record already has a key, not the existing key; only a newly assigned
        ' key is returned.
        Ky = 0
        If rec.Med_Key <= 0 Then
            Ky = Get_Next_Key()
            rec.Med_Key = CShort(Ky)
        End If
        AssureKeyIsSet = Ky
    End Function

    Public Overrides Function AssureKeyIsSet(ByRef rec As MedItem, nextKy As Integer) As Integer
        Dim Ky As Integer

        Ky = 0
        If rec.Med_Key <= 0 Then
            ' A nextKy of 0 means the key comes from the database; any other value is stored as
            ' given and must fit in a Short.
            If nextKy = 0 Then
                Ky = AssureKeyIsSet(rec)
            Else
                rec.Med_Key = CShort(nextKy)
                Ky = nextKy
            End If
        End If
        AssureKeyIsSet = Ky
    End Function

    ''' <summary>
    ''' The key argument plays no part; when the list holds no items the result is an empty string.
    ''' </summary>
    Public Overrides Function BuildDeleteStatement(Ky As Integer) As String
        Dim stmt As New System.Text.StringBuilder

        If Count() > 0 Then
            stmt.Append("Delete From " + lclTableName)
            stmt.Append(" Where Med_Key = -999")
        End If

        Return stmt.ToString
    End Function

    ''' <summary>
    ''' Shadows hides the base member only for calls made through a MedsList reference; calls
    ''' through the base type reach the base Count.
    ''' </summary>
    Public Shadows Function Count() As Integer
        Return MyBase.Count
    End Function

    Public Overrides Sub DB_Delete(dbtyp As Short, key1 As Integer,
                      key2 As Integer, key3 As Integer)
        DB_Delete(dbtyp, key1, "", "")
    End Sub

    Public Overrides Sub DB_Delete(dbtyp As Short, key1 As Integer,
                      key2 As Integer, key3 As String)
        DB_Delete(dbtyp, key1, "", key3)
    End Sub

    Public Overrides Sub DB_Delete(dbtyp As Short, key1 As Integer,
                      key2 As String, key3 As Integer)
        DB_Delete(dbtyp, key1, key2, "")
    End Sub

    '*******************************************************************
    'Rtn: DB_Delete
    '
    'Args: dbtyp - Database type:  1 = MS Access; 2 = SQL Server
    '       medkey - Medication key of record to be deleted.
    '
    'Returns: Nothing
    '
    'Called By: StartDB.DB_Access.SaveRecord
    '
    'Calls: DB_Delete_Sub
    '*******************************************************************
    Public Overrides Sub DB_Delete(dbtyp As Short, medkey As Integer,
                      key2 As String, key3 As String)
        Dim stmt As String

        Try
            stmt = "DELETE FROM " + lclTableName
            If medkey > 0 Then
                ' A key of zero or less adds no WHERE clause, so the statement names every row of
                ' the table.
                stmt += " WHERE Med_Key = " & medkey.ToString
            End If

            ' key2 and key3 are passed through unchanged; the integer overloads above replace
            ' their integer keys with empty strings first.
            DB_Delete_Sub(dbtyp, stmt, medkey, key2, key3)

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogIt_ShowUser, 235103,
                      "Error deleting records from database.", ex, _
                      "No remedy is available.", lclClsName & ":DB_Delete")
            If rethrow Then Throw
        End Try
    End Sub

    '*******************************************************************
    'Rtn: DB_Add_SubTables
    '
    'Args: dbtyp 
    '       rec
    '
    'Returns: Nothing
    '*******************************************************************
    Public Overrides Sub DB_Add_SubTables(dbtyp As Short, ByRef rec As MedItem)
        'Do nothing - just override, as we don't have any subtables
    End Sub


    '*******************************************************************
    'Rtn: DB_Update_SubTables
    '
    'Args: dbtyp 
    '       rec
    '
    'Returns: Nothing
    '
    'Called By: StartDB.DB_Access.UpdateRecord
    '*******************************************************************
    Public Overrides Sub DB_Update_SubTables(dbtyp As Short, ByRef rec As MedItem)
        'Just do nothing - no subtables to deal with here
    End Sub


    '****************************************************************************
    'Routine: Find_Highest_Key
    '
    'Purpose: To find the highest existing key in the data base
    '
    'Arguments:     None
    '***************************************************************************
    Public Function Find_Highest_Key() As Short
        Dim t As Integer
        Dim hky As Short

        ' Starting at 1 means an empty list, or one whose keys are all below 1, reports 1.
        hky = 1
        Try

            For t = 0 To Count() - 1
                If hky < Item(t).Med_Key Then
                    hky = Item(t).Med_Key
                End If
            Next

        Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogIt_ShowUser, 235137,
                      "Error locating highest Medication key value.", ex, _
                      "No remedy is available.", lclClsName & ":Find_Highest_Key")
            If rethrow Then Throw
        End Try

        Find_Highest_Key = hky
    End Function


    '****************************************************************************
    'Routine: Find_Index
    '
    'Purpose: Returns the index of a record within the array using the key as a 
    '         search parameter.
    '
    'Arguments  Ky - The key we will be searching for
    '***************************************************************************
    Public Function Find_Index(ky As Short) As Integer
        Dim t As Integer
        Dim ix As Integer

        ' -1 means no match; with duplicate keys the first index wins.
        ix = -1
        For t = 0 To Count() - 1
            If Item(t).Med_Key = ky Then
                ix = t
                Exit For
            End If
        Next

        Find_Index = ix
    End Function

    '****************************************************************************
    'Rtn: Find_Lowest_Key
    '
    'Purpose: To find the lowest existing key in the data base
    '
    'Calls: None
    '***************************************************************************
    Public Function Find_Lowest_Key() As Short
        Dim t As Integer
        Dim lky As Short

        ' Starting at 10000 means an empty list reports 10000, and no key above 10000 is ever
        ' returned.
        lky = 10000
        For t = 0 To Count() - 1
            If lky > Item(t).Med_Key Then
                lky = Item(t).Med_Key
            End If
        Next

        Find_Lowest_Key = lky
    End Function


    '*******************************************************************
    'Rtn: Get_Code
    '
    'Args: ky - Medication key.
    '
    'Returns: Medication code associated with the specified key.  Returns
    '         an empty string if the key is not found.
    '*******************************************************************
    Public Function Get_Code(ky As Short) As String
        Dim t As Integer
        Dim s As String

        s = ""
        For t = 0 To Count() - 1
            If Item(t).Med_Key = ky Then
                s = Item(t).Med_Code
                Exit For
            End If
        Next

        Get_Code = s
    End Function

    '*****************************************************************
    'Rtn: Get_Next_Key
    '
    'Args: None
    '
    'Returns: The next unassigned Medication_Key value.
    '
    'Purpose: This function reads the highest Medication key from the
    '         database and returns the value one above it (at least 1).
    '
    '*****************************************************************
    Public Function Get_Next_Key() As Short
        Dim Ky As Short
        Dim reader As SqlClient.SqlDataReader
        Dim stmt As String

        reader = Nothing
        Ky = 1
        Try
            ' With no items loaded the database is not queried and the next key is 1.
            If Count() > 0 Then
                ' NOLOCK lets the MAX read rows not yet committed by other sessions.
                stmt = "SELECT max(Med_Key) AS MaxKey FROM " + lclTableName + " (Nolock)"
            Else
                Ky = 1
                Exit Try
            End If

            reader = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, stmt)
            If reader.HasRows AndAlso reader.Read() AndAlso Not IsDBNull(GenDB.CatchNullS(reader, 0)) Then
                ' A stored maximum of 41 gives 42. A maximum of 32767 overflows CShort, and the
                ' Catch resets the key to 1 before the handler runs.
                Ky = CShort(GenDB.CatchNullS(reader, 0) + 1)

                If Ky < 1 Then
                    Ky = 1
                End If
            End If

        Catch ex As Exception
            ' Whether the 1 is returned or the exception rethrown depends on what HandleError
            ' returns.
            Ky = 1
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogIt_ShowUser, 235104, 
                      "Error determining next Medications key.", ex, _
                      "No remedy is available.", lclClsName & ":Get_Next_Key")
            If rethrow Then Throw
        Finally
            StartDB.DB_Access.CloseDataReader(reader)
        End Try

        Get_Next_Key = Ky
    End Function


    '*******************************************************************
    'Rtn: MedType()
    '
    'Args: medKy - medication key
    '
    'Returns: Prescription type of the medication, or 0 if not found
    '*******************************************************************
    Public Function MedType(medKy As Short) As Integer
        Dim ix As Integer

        ix = Find_Index(medKy)
        ' A missing key gives 0, the same value as a found record whose Prescription is 0.
        If ix = -1 Then
            ix = 0
        Else
            ix = Item(ix).Prescription
        End If

        MedType = ix
    End Function


    '*******************************************************************
    'Rtn: Record_Count
    '
    'Args: stmt - A valid SQL WHERE cause for calculating the record
    '       count.  This argument does not include the word 'WHERE'.
    '       If no argument is specified, all records are counted.
    '
    'Returns: Number of record matching the criteria specified by the
    '         SQL WHERE clause.  Returns 0 on error.
    '*****************************************************************
    Public Function Record_Count(ByVal stmt As String) As Integer
        Dim cnt As Integer
        Dim qry As String
        Dim reader As SqlClient.SqlDataReader

        cnt = 0
        reader = Nothing
        Try
            ' Left joins from MedGeneral make the combined key NULL for rows without a dose, and count
            ' ignores NULLs. Conditions in stmt may use the aliases mg, md and mt.
            qry = "SELECT count(distinct CONVERT(varchar(20), md.Student_Key) + '|' + CONVERT(varchar(20), md.Med_Key) + '|' + CONVERT(varchar(20), md.Dose_No)) AS cnt FROM MedGeneral as mg (NoLock)"
            qry += " Left Join MedDoses as md (Nolock)"
            qry += " On mg.Student_Key = md.Student_Key And mg.Med_Key = md.Med_Key And mg.Med_No = md.Med_No"
            qry += " Left Join MedTrack as mt (Nolock)"
            qry += " On mg.Student_Key = mt.Student_Key And mg.Med_Key = mt.Med_Key And mg.Med_No = mt.Med_No"

            ' A blank or whitespace-only argument counts every joined row.
            If stmt.Trim.Length > 0 Then
                qry += " WHERE " + stmt
            End If

            reader = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, qry)
            If reader.HasRows AndAlso reader.Read AndAlso Not IsDBNull(GenDB.CatchNullI(reader, 0)) Then
                cnt = GenDB.CatchNullI(reader, 0)
            End If

        Catch ex As Exception
            ' Whether 0 is returned or the exception rethrown depends on what HandleError returns.
            cnt = 0
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogIt_ShowUser, 235105, 
                      "Error determining next Immunization Notice key.", ex, _
                      "No remedy is available.", lclClsName & ":Get_Next_Key")
            If rethrow Then Throw
        Finally
            StartDB.DB_Access.CloseDataReader(reader)
        End Try

        Record_Count = cnt
    End Function

    '*****************************************************************
    'Routine: RecordIsValid
    '
    'Args:    rec - A MedItem to be checked for validity.
    '
    'Returns:   True if the record is valid, False if not.
    '
    'Purpose: This method checks for minimum valid conditions in a Medications item.
    '*****************************************************************
    Public Overrides Function RecordIsValid(ByRef rec As MedItem) As Boolean

        ' A record needs both a non-blank code and a positive key.
        Return (rec.Med_Code.Trim.Length > 0 AndAlso rec.Med_Key > 0)
    End Function


    '*****************************************************************
    'Routine: WhenConnDropped
    '
    'Args:     rec - A MedItem object.
    '
    'Returns:   Nothing
    '
    'Purpose: This method handles action when we detect we have lost
    '         our connection to the database.  Nothing is done for
    '         medication records.
    '*****************************************************************
    Public Overrides Sub WhenConnDropped(ByRef rec As MedItem)
    End Sub

End Class

'*************************************************************************
'Class: NOC_Scales
'
'Purpose: This class encapsulates and manages the listing of NOC Scales
'
'Class level variables:
'
'       Scals - An array that contains six-element groups of NOC Scale data 
'               for all scales.  
'               Each six-element group contains the following:  
'                       Scale code (text)
'                       Response code text (one for each Response, 5 total)
'*************************************************************************
<System.Runtime.InteropServices.ComVisible(False)>
Public Class NOC_Scales
    ''' <summary>
    ''' A flat array in groups of six: index 6n holds the name of scale n, and indexes 6n+1 to 6n+5
    ''' hold its five labels.
    ''' </summary>
    Private Scals() As String

    '****************************************************************************
    'Routine: New
    '
    'Purpose: Loads all NOC scales and their response codes from the database.
    '
    'Arguments  None
    '***************************************************************************
    Public Sub New()
        Dim stmt As String
        Dim cnt As Integer = 0
        Dim reader As SqlClient.SqlDataReader = Nothing
        Dim t As Integer

        ' One empty element keeps the array non-empty when no rows come back; Get_Scale's loop
        ' then runs zero times.
        ReDim Scals(0)
        Try
            stmt = "Select Scale_Name, Code_1, Code_2, Code_3, Code_4, Code_5"
            stmt += " From NOC_Scales"
            stmt += " Order by Scale_Name"

            reader = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, stmt)
            If reader.HasRows Then
                Do While reader.Read
                    cnt += 1
                    ' After two rows the array spans 0 to 11, and the second group starts at index
                    ' 6.
                    ReDim Preserve Scals((cnt * 6) - 1)
                    t = (cnt - 1) * 6
                    ' Names are stored upper-cased and trimmed. Option Compare Text makes the
                    ' match in Get_Scale case-insensitive anyway, but the caller's value is not
                    ' trimmed.
                    Scals(t) = GenDB.CatchNullC(reader, 0).Trim.ToUpper
                    Scals(t + 1) = GenDB.CatchNullC(reader, 1).Trim
                    Scals(t + 2) = GenDB.CatchNullC(reader, 2).Trim
                    Scals(t + 3) = GenDB.CatchNullC(reader, 3).Trim
                    Scals(t + 4) = GenDB.CatchNullC(reader, 4).Trim
                    Scals(t + 5) = GenDB.CatchNullC(reader, 5).Trim
                Loop
            End If

        Catch ex As Exception
            ' If HandleError does not ask for a rethrow, the object keeps whatever groups were
            ' read before the failure.
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogIt_ShowUser, 235111,
                      "Error reading NOC scale records from database.", ex, _
                      "No remedy is available.", "NOC_Scales:New") Then Throw
        Finally
            StartDB.DB_Access.CloseDataReader(reader)
        End Try
    End Sub

    '****************************************************************************
    'Routine: Get_Scale
    '
    'Purpose: Returns a collection of Scales for the given scale name.
    '
    'Arguments  scl - scale identifier for which to retrieve the collection
    '*****************************************************************************
    Public Function Get_Scale(ByVal scl As String) As ObjectModel.Collection(Of String)
        Dim Codes As New ObjectModel.Collection(Of String)
        Dim t As Integer
        Dim Cdx As Integer
        Dim Resps As String

        Try
            'Find the starting index of the code set
            Cdx = -1
            ' The upper bound minus 5 visits only group starts. With twelve elements t takes 0 and
            ' 6; with the single empty element the loop does not run.
            For t = Scals.GetLowerBound(0) To Scals.GetUpperBound(0) - 5 Step 6
                ' Rows are ordered by name, so a duplicated name matches its first group.
                If Scals(t) = scl Then
                    Cdx = t
                    Exit For
                End If
            Next

            ' An unknown scale, or an empty table, gets the built-in five labels, so the result
            ' always holds five entries unless an exception occurs.
            If Cdx = -1 Then
                'Add default set of qualifiers
                Codes.Add("None")
                Codes.Add("Slight")
                Codes.Add("Moderate")
                Codes.Add("Substantial")
                Codes.Add("Severe")
            Else
                For t = 1 To 5
                    Resps = Scals(Cdx + t)
                    Codes.Add(Resps)
                Next
            End If

        Catch ex As Exception
            ' If no rethrow is requested, the partly filled collection is returned.
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogIt_ShowUser, 235113, 
                      "Error locating NOC Scale code in data.", ex, _
                      "No remedy is available.", "NOC_Scales:Get_Scale") Then Throw
        End Try

        Return Codes
    End Function

    '*******************************************************************
    'Overload 1: Get_ScaleCode
    '
    'Args: cod - Outcome code.
    '
    'Returns: NOC Scale code associated with the specified argument.
    '*******************************************************************
    Public Shared Function Get_ScaleCode(cod As Integer) As String

        ' -1 drops the indicator filter, so any indicator row for the outcome can supply the code.
        Return Get_ScaleCode(cod, -1)
    End Function

    '*******************************************************************
    'Overload 2: Get_ScaleCode
    '
    'Args: outCod - Outcome code.
    '       intCod - Indicator code
    '
    'Returns: NOC Scale code associated with the specified argument.
    '*******************************************************************
    Public Shared Function Get_ScaleCode(outCod As Integer, intCod As Integer) As String
        Dim cod As String
        Dim stmt As String
        Dim reader As SqlClient.SqlDataReader

        cod = ""
        reader = Nothing
        Try
            stmt = "Select Scale_Code"
            stmt += " From Indicators (Nolock)"
            stmt += " WHERE Outcome_No = " & outCod.ToString

            ' Zero or negative indicator codes also skip the filter.
            If intCod > 0 Then
                stmt += " And Indicator_No = " & intCod.ToString
            End If

            reader = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, stmt)
            ' Only the first row is read; without ORDER BY, SQL Server does not fix which row
            ' comes first when several match. No row gives an empty string.
            If reader.HasRows AndAlso reader.Read Then
                cod = GenDB.CatchNullC(reader, 0).Trim
            End If

        Catch ex As Exception
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogIt_ShowUser, 235112, 
                      "Error retrieving NOC Scale data from table.", ex, _
                      "No remedy is available.", "NOC_Scales:Get_ScaleCode") Then Throw
        Finally
            StartDB.DB_Access.CloseDataReader(reader)
        End Try

        Return cod
    End Function

End Class
