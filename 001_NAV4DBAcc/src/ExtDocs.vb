' Keeps student document records and moves them between memory and an SQL Server table. Each
' record is keyed by student key, document type and sequence number, and also holds descriptions,
' file name and extension, two dates and binary content. ExtDocument holds one row, and its
' setters trim and cap strings to the sizes of the parameters used when writing. ExtDocuments is a
' list of those rows: Get_ExtDocs clears and refills it from a query, Find_Index and Get_SubRecs
' search it in memory, and DB_AddRec and DB_UpdRec each write one row, handing off to the other
' when the row's existence is not what they expect. Every statement uses the table name and sort
' order that InitLocalVars sets during construction.
Option Compare Text

Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' One document row; the key defaults of -1, "" and -1 mark an unsaved or blank record, which
''' RecordIsValid rejects.
''' </summary>
<ComVisible(False)>
Public Class ExtDocument

    '   String columns, without indexing, will be capped to a length 
    '           compatible with MS SQL 2000.
    '           Indexed String columns will be capped slightly smaller.

    Dim lclStudent_Key As Int32 = -1
    Dim lclDocument_Type As String = ""
    ''' <summary>
    ''' Sequence number within a document type; -1 means unset, while 0 and above pass
    ''' RecordIsValid.
    ''' </summary>
    Dim lclSeq_No As Int32 = -1
    Dim lclShortDescrip As String = ""
    Dim lclLongDescrip As String = ""
    Dim lclFileName As String = ""
    Dim lclFileExtension As String = ""
    ''' <summary>
    ''' 1/1/1900 serves as the "no date" value here, in the setters and in the blanking of invalid
    ''' rows read by Get_ExtDocs.
    ''' </summary>
    Dim lclSaveDate As DateTime = #1/1/1900#
    ''' <summary>
    ''' Starts at construction time but is overwritten with Now() whenever DB_AddRec or DB_UpdRec
    ''' writes the record.
    ''' </summary>
    Dim lclLastChangeDate As DateTime = DateTime.Now
    ''' <summary>
    ''' Binary content; the BlobData setter keeps it from ever being Nothing once assigned.
    ''' </summary>
    Dim lclBlobData() As Byte

    Public Sub New()
        ' Going through the setter turns Nothing into a one-element zero byte array, so
        ' BlobData.Length can be read safely when the insert and update parameters are sized.
        BlobData = Nothing
    End Sub

    Public Property BlobData() As Byte()
        Get
            Return lclBlobData
        End Get
        Set(ByVal value As Byte())
            ' A missing array is replaced by ReDim (0), which is a single zero byte and not an
            ' empty array, so later code never sees a null blob.
            If value Is Nothing _
        OrElse IsDBNull(value) Then
                ReDim lclBlobData(0)
            Else
                lclBlobData = value
            End If
        End Set
    End Property

    Public Property Document_Type() As String
        Get
            Return lclDocument_Type
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclDocument_Type = ""
            Else
                value = value.Trim()
                ' The trim runs before the length check, so surrounding spaces do not count toward
                ' the 25 limit; for example, a 30-character type keeps its first 25 characters.
                If value.Length > 25 Then
                    value = value.Substring(0, 25)
                End If
                lclDocument_Type = value
            End If
        End Set
    End Property

    Public Property FileExtension() As String
        Get
            Return lclFileExtension
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclDocument_Type = ""
            Else
                value = value.Trim()
                ' Capped at 16 to match the VarChar(16) @FileExtension parameter.
                If value.Length > 16 Then
                    value = value.Substring(0, 16)
                End If
                lclFileExtension = value
            End If
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return lclFileName
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclDocument_Type = ""
            Else
                value = value.Trim()
                ' Capped at 128 to match the VarChar(128) @FileName parameter.
                If value.Length > 128 Then
                    value = value.Substring(0, 128)
                End If
                lclFileName = value
            End If
        End Set
    End Property

    Public Property LastChangeDate() As DateTime
        Get
            Return lclLastChangeDate
        End Get
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                lclLastChangeDate = #1/1/1900#
            Else
                lclLastChangeDate = value
            End If
        End Set
    End Property

    Public Property LongDescription() As String
        Get
            Return lclLongDescrip
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclLongDescrip = ""
            Else
                value = value.Trim()
                ' Capped at 4096 to match the VarChar(4096) @LongDescription parameter.
                If value.Length > 4096 Then
                    value = value.Substring(0, 4096)
                End If
                lclLongDescrip = value
            End If
        End Set
    End Property

    Public Property SaveDate() As DateTime
        Get
            Return lclSaveDate
        End Get
        Set(ByVal value As DateTime)
            If IsDBNull(value) Then
                lclSaveDate = #1/1/1900#
            Else
                lclSaveDate = value
            End If
        End Set
    End Property

    Public Property Seq_No() As Int32
        Get
            Return lclSeq_No
        End Get
        Set(ByVal value As Int32)
            If IsDBNull(value) Then
                lclSeq_No = -1
            Else
                lclSeq_No = value
            End If
        End Set
    End Property

    Public Property ShortDescription() As String
        Get
            Return lclShortDescrip
        End Get
        Set(ByVal value As String)
            If IsDBNull(value) Then
                lclShortDescrip = ""
            Else
                value = value.Trim()
                ' Capped at 256 to match the VarChar(256) @ShortDescription parameter.
                If value.Length > 256 Then
                    value = value.Substring(0, 256)
                End If
                lclShortDescrip = value
            End If
        End Set
    End Property

    Public Property Student_Key() As Int32
        Get
            Return lclStudent_Key
        End Get
        Set(ByVal value As Int32)
            If IsDBNull(value) Then
                ' -1 is the unset value; RecordIsValid requires a key above zero, so the default
                ' never gets written.
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property

End Class


''' <summary>
''' A list of one student's ExtDocument rows, plus the SQL that loads, writes and deletes them;
''' BuildDeleteStatement and Find_Index assume all items share one Student_Key.
''' </summary>
<ComVisible(False)>
Public Class ExtDocuments
    Inherits List(Of ExtDocument)

    ''' <summary>
    ''' Holds the error handler's answer on whether a caught exception should propagate; when it is
    ''' False, the failure is swallowed and the method returns normally.
    ''' </summary>
    Dim rethrow As Boolean
    Dim lclClsName As String
    ''' <summary>
    ''' Table name for every statement built in this class; it is assigned only in InitLocalVars.
    ''' </summary>
    Dim lclTableName As String
    Dim lclObjType As String

    ''' <summary>
    ''' Appended to the Get_ExtDocs query so loaded rows come back in key order.
    ''' </summary>
    Dim lclDfltSortOrder As String
    Dim lclNeedKey As Boolean
    Dim lclMirror As Boolean
    ''' <summary>
    ''' When True, DB_AddRec and DB_UpdRec skip records that fail RecordIsValid without raising;
    ''' when False, they throw InvalidConstraintException.
    ''' </summary>
    Dim lclIgnoreInvalidRecs As Boolean
    Public Sub New()

        ' The fields are passed ByRef so InitLocalVars can fill them; without this call, the table
        ' name would be empty in every statement.
        InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, _
                            lclNeedKey, lclMirror, lclIgnoreInvalidRecs)

    End Sub
    ''' <summary>
    ''' Sets the class constants through ByRef arguments; NeedKey is False and invalid records are
    ''' ignored rather than rejected.
    ''' </summary>
    Friend Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, _
                    ByRef ObjType As String, ByRef DfltSortOrder As String, _
                        ByRef NeedKey As Boolean, ByRef Mirror As Boolean, _
                        ByRef IgnoreInvalidRecs As Boolean)

        ClsName = "ExtDocuments"
        TableName = "ExtDocuments"
        ObjType = "ExtDocument"
        DfltSortOrder = "Student_Key, Document_Type, Seq_No"
        NeedKey = False
        IgnoreInvalidRecs = True

    End Sub
    ''' <summary>
    ''' Returns SQL text only and runs nothing. An empty list with Ky above zero yields a delete of
    ''' all rows for Ky, and an empty list with Ky of zero or less yields an empty string. A
    ''' non-empty list ignores Ky and uses the first item's Student_Key, keeping every row whose
    ''' type and sequence pair appears in the list. For example, items (Note,1) and (Photo,2) for
    ''' student 5 produce "Where Student_Key = 5 And Not ((…Note…1) OR (…Photo…2))", with the values
    ''' quoted by GenDB.Prep_Fld.
    ''' </summary>
    Public Function BuildDeleteStatement(ByVal Ky As Integer) As String
        '   This function builds a DELETE statement that will
        '   remove the student's rows that are not in 
        '   THIS collection.
        Dim SQL As New StringBuilder

        If Count() = 0 Then
            If Ky > 0 Then
                SQL.Append("Delete From " + lclTableName)
                SQL.Append(" Where Student_Key = " + Ky.ToString)
            End If

        Else
            SQL.Append("Delete From " + lclTableName)
            SQL.Append(" Where Student_Key = " + _
          Me.Item(0).Student_Key.ToString)
            SQL.Append(" And Not (")
            For N As Integer = 0 To Count() - 1
                ' " OR " goes before every term but the first, so each key pair becomes its own
                ' parenthesised alternative.
                If N > 0 Then SQL.Append(" OR ")
                SQL.Append("(Document_Type = " + GenDB.Prep_Fld(Me(N).Document_Type))
                SQL.Append(" And Seq_No = " + GenDB.Prep_Fld(Me(N).Seq_No) + ")")
            Next
            SQL.Append(")")
        End If

        Return SQL.ToString

    End Function
    ''' <summary>
    ''' Returns the list's item count; the loops and the Get_ExtDocs return value in this class call
    ''' it.
    ''' </summary>
    Function Count() As Integer
        '   This function simply returns the number of 
        '   objects in the current collection.

        Return MyBase.Count
    End Function

    ''' <summary>
    ''' Inserts one record, or updates it when a row with the same key already exists. A dbTyp of -1
    ''' means the global DBType, which is used only for the existence check; the insert itself
    ''' always opens ConnectionStringMain.
    ''' </summary>
    Public Sub DB_AddRec(ByVal eDoc As ExtDocument, _
            ByVal dbTyp As Int16)

        '   This sub adds Documents from the collection to the 
        '   Documents table.
        '
        '   dbTyp  =  DataBase Connection ID.
        Dim SQL As String
        Dim SqlConn As SqlConnection = Nothing
        Dim SqlComm As SqlCommand = Nothing

        ' Invalid keys are handled before any database work, so no connection is opened for a
        ' skipped record.
        If Not RecordIsValid(eDoc) Then
            If Not lclIgnoreInvalidRecs Then
                Throw New Data.InvalidConstraintException(
                        "Record does not have sufficient information " + _
                            "to be added to table " + lclTableName)
            Else
                Exit Sub
            End If
        End If

        If dbTyp = -1 Then
            dbTyp = StartDB.NA_Globals.DBType
        End If

        ' WHERE fragment for RowsExist; doubling single quotes keeps a type such as O'Brien inside
        ' its string literal.
        SQL = "Student_Key = " + eDoc.Student_Key.ToString
        SQL += " AND Document_Type = '" + eDoc.Document_Type.Replace("'", "''") + "'"
        SQL += " AND Seq_No = " + eDoc.Seq_No.ToString
        ' DB_UpdRec repeats the existence check, finds the row and updates it, so the two methods
        ' do not bounce back and forth unless the row disappears between checks.
        If StartDB.DB_Access.RowsExist(dbTyp, lclTableName, SQL) Then
            '   The current row needs to be updated, not
            '   added.  
            DB_UpdRec(eDoc, dbTyp)
            '       The UPDATE method will INSERT any missing rows
            Exit Sub
        End If

        ' The data values are bound as parameters below and are not concatenated into this
        ' statement.
        SQL = "INSERT INTO " + lclTableName + _
              " (Student_Key, Document_Type, Seq_No, ShortDescription,"
        SQL += " LongDescription, FileName, FileExtension, SaveDate, LastChangeDate, BlobData)"
        SQL += " Values(@Student_Key, @Document_Type, @Seq_No, @ShortDescription,"
        SQL += " @LongDescription, @FileName, @FileExtension, @SaveDate, @LastChangeDate, @BlobData)"

        Try
            SqlConn = New SqlConnection()
            SqlConn.ConnectionString = StartDB.NA_Globals.ConnectionStringMain
            SqlConn.Open()
            SqlComm = New System.Data.SqlClient.SqlCommand(SQL, SqlConn)

            With eDoc
                ' Stamps the caller's object before binding, so the in-memory record carries the
                ' new time even if the insert then fails.
                .LastChangeDate = Now()
                SqlComm.Parameters.Add("@Student_Key", SqlDbType.Int).Value = _
                    .Student_Key
                SqlComm.Parameters.Add("@Document_Type", SqlDbType.VarChar, 25).Value = _
                    .Document_Type
                SqlComm.Parameters.Add("@Seq_No", SqlDbType.Int).Value = _
                    .Seq_No
                SqlComm.Parameters.Add("@ShortDescription", SqlDbType.VarChar, 256).Value = _
                    .ShortDescription
                SqlComm.Parameters.Add("@LongDescription", SqlDbType.VarChar, 4096).Value = _
                    .LongDescription
                SqlComm.Parameters.Add("@FileName", SqlDbType.VarChar, 128).Value = _
                    .FileName
                SqlComm.Parameters.Add("@FileExtension", SqlDbType.VarChar, 16).Value = _
                    .FileExtension
                SqlComm.Parameters.Add("@SaveDate", SqlDbType.DateTime).Value = _
                    .SaveDate
                SqlComm.Parameters.Add("@LastChangeDate", SqlDbType.DateTime).Value = _
                    .LastChangeDate
                ' The parameter is sized to the array length, which relies on the BlobData setter
                ' having kept the array non-null.
                SqlComm.Parameters.Add("@BlobData", SqlDbType.VarBinary, _
                                       .BlobData.Length).Value = _
                    .BlobData
            End With

            ' The affected-row count is not examined; success is assumed unless an exception is
            ' raised.
            Dim I As Long = SqlComm.ExecuteNonQuery()
        Catch ex As System.Exception
            '   Handle an error with inserting row.
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                (Error_Handler.ErrActions.DisplayMsgBox Or _
                    Error_Handler.ErrActions.CreateLogEntry Or _
                    Error_Handler.ErrActions.ReturnMsgStr, 235165, _
                    "Error inserting a row into table " + _
                        "ExtDocuments.", ex, _
                    "No remedy is available.", "ExtDocuments:DB_AddRec")
            If rethrow Then Throw
        Finally
            ' Runs on success and failure alike, so the command is disposed and the connection
            ' handed back on every path.
            If Not SqlComm Is Nothing Then
                SqlComm.Dispose()
                SqlComm = Nothing
            End If

            StartDB.DB_Access.CloseConnection(SqlConn, False)
        End Try

    End Sub

    ''' <summary>
    ''' Narrows the delete step by step: an empty DocType removes all of the student's rows, a
    ''' DocType alone removes all rows of that type, and a DocType with SeqNum above zero removes
    ''' one row. Because of the SeqNum &gt; 0 test, a Seq_No of 0 cannot be targeted alone.
    ''' </summary>
    Public Sub DB_Delete(ByVal dbtyp As Int16, ByVal student_ky As Int32, _
        ByVal DocType As String, ByVal SeqNum As Integer)

        '   This method deletes rows from the ExtDocs table that meet the criteria.
        Dim SQL As String = ""

        Try
            If dbtyp = -1 Then
                dbtyp = StartDB.NA_Globals.DBType
            Else
                dbtyp = dbtyp
            End If

            SQL = "DELETE FROM " + lclTableName
            SQL += " WHERE Student_Key = " + student_ky.ToString

            If DocType.Length > 0 Then
                SQL += " AND Document_Type = " + GenDB.Prep_Fld(DocType)
                If SeqNum > 0 Then
                    SQL += " AND Seq_No = " + GenDB.Prep_Fld(SeqNum)
                End If
            End If

            ' Runs through the shared DB_Access helper with the chosen connection type, unlike the
            ' add and update methods, which open their own connection.
            StartDB.DB_Access.Run_SQL_Cmd(dbtyp, SQL)
        Catch ex As System.Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                Error_Handler.ErrActions.DisplayMsgBox Or
                Error_Handler.ErrActions.CreateLogEntry Or
                Error_Handler.ErrActions.ReturnMsgStr, 235094,
                "Error deleting records from database.", ex,
                "No remedy is available.", lclClsName + ":DB_Delete")
            If rethrow Then
                Throw
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Updates one record, or inserts it when no row with its key exists yet; validity and
    ''' connection handling match DB_AddRec.
    ''' </summary>
    Public Sub DB_UpdRec(ByVal eDoc As ExtDocument, _
            ByVal dbTyp As Int16)

        '   This sub updates Documents in the table
        '   to reflect the changes in the collection.
        '
        '       dbTyp  :  DataBase Connection ID
        Dim SQL As String
        Dim SqlConn As SqlConnection = Nothing
        Dim SqlComm As SqlCommand = Nothing

        If Not RecordIsValid(eDoc) Then
            '   Record cannot be saved.
            If Not lclIgnoreInvalidRecs Then
                Throw New Data.InvalidConstraintException(
                        "Record does not have sufficient information " + _
                            "to be added to table " + lclTableName)
            Else
                Exit Sub
            End If
        End If

        If dbTyp = -1 Then
            dbTyp = StartDB.NA_Globals.DBType
        End If

        SQL = "Student_Key = " + eDoc.Student_Key.ToString
        SQL += " AND Document_Type = '" + eDoc.Document_Type.Replace("'", "''") + "'"
        SQL += " AND Seq_No = " + eDoc.Seq_No.ToString
        ' This is the mirror of the check in DB_AddRec; the insert path then finds no row and
        ' inserts.
        If Not StartDB.DB_Access.RowsExist(dbTyp, lclTableName, SQL) Then
            '   The current row needs to be added, not
            '   updated.  
            DB_AddRec(eDoc, dbTyp)
            Exit Sub
        End If

        ' The key columns appear only in the WHERE clause, so this statement never changes a row's
        ' key.
        SQL = "Update " + lclTableName + " Set"
        SQL += " ShortDescription = @ShortDescription,"
        SQL += " LongDescription = @LongDescription,"
        SQL += " FileName = @FileName,"
        SQL += " FileExtension = @FileExtension,"
        SQL += " SaveDate = @SaveDate,"
        SQL += " LastChangeDate = @LastChangeDate,"
        SQL += " BlobData = @BlobData"
        SQL += " Where Student_Key = @Student_Key"
        SQL += " And Document_Type = @Document_Type"
        SQL += " And Seq_No = @Seq_No"

        Try
            SqlConn = New SqlConnection()
            SqlConn.ConnectionString = StartDB.NA_Globals.ConnectionStringMain
            SqlConn.Open()
            SqlComm = New System.Data.SqlClient.SqlCommand(SQL, SqlConn)

            With eDoc
                ' Stamped before binding, so the stored LastChangeDate and the object's copy agree
                ' on success.
                .LastChangeDate = Now()
                SqlComm.Parameters.Add("@Student_Key", SqlDbType.Int).Value = _
                    .Student_Key
                SqlComm.Parameters.Add("@Document_Type", SqlDbType.VarChar, 25).Value = _
                    .Document_Type
                SqlComm.Parameters.Add("@Seq_No", SqlDbType.Int).Value = _
                    .Seq_No
                SqlComm.Parameters.Add("@ShortDescription", SqlDbType.VarChar, 256).Value = _
                    .ShortDescription
                SqlComm.Parameters.Add("@LongDescription", SqlDbType.VarChar, 4096).Value = _
                    .LongDescription
                SqlComm.Parameters.Add("@FileName", SqlDbType.VarChar, 128).Value = _
                    .FileName
                SqlComm.Parameters.Add("@FileExtension", SqlDbType.VarChar, 16).Value = _
                    .FileExtension
                SqlComm.Parameters.Add("@SaveDate", SqlDbType.DateTime).Value = _
                    .SaveDate
                SqlComm.Parameters.Add("@LastChangeDate", SqlDbType.DateTime).Value = _
                    .LastChangeDate
                SqlComm.Parameters.Add("@BlobData", SqlDbType.VarBinary, _
                                       .BlobData.Length).Value = _
                    .BlobData
            End With

            Dim I As Long = SqlComm.ExecuteNonQuery()
        Catch ex As System.Exception
            '   Handle an error with updating row.
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                (Error_Handler.ErrActions.DisplayMsgBox Or _
                    Error_Handler.ErrActions.CreateLogEntry Or _
                    Error_Handler.ErrActions.ReturnMsgStr, 235166, _
                    "Error updating a row in the table " + _
                        "ExtDocuments.", ex, _
                    "No remedy is available.", "ExtDocuments:DB_UpdRec")
            If rethrow Then Throw
        Finally
            If Not SqlComm Is Nothing Then
                SqlComm.Dispose()
                SqlComm = Nothing
            End If

            StartDB.DB_Access.CloseConnection(SqlConn, False)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the position of the first item whose type matches case-insensitively and whose
    ''' Seq_No matches exactly, or -1 when none does. Student_Key is not compared.
    ''' </summary>
    Public Function Find_Index(ByVal docTyp As String, ByVal seqNo As Int32) As Integer
        '   This function searches the collection for a record 
        '   matching the passed primary key.

        Dim I As Integer = -1

        Try
            For X As Integer = 0 To Count() - 1
                With Me(X)
                    If String.Compare(docTyp, .Document_Type, _
                                  StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        '   Key fields have been located.
                        If seqNo = .Seq_No Then
                            I = X
                            Exit For
                        End If
                    End If
                End With
            Next
        Catch ex As System.Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                    (Error_Handler.ErrActions.DisplayMsgBox Or _
                    Error_Handler.ErrActions.CreateLogEntry Or _
                    Error_Handler.ErrActions.ReturnMsgStr, 235138, _
                    "Error locating Student document in collection.", ex, _
                    "No remedy is available.", lclClsName + ":Find_Index")
            If rethrow Then
                Throw
            End If

        End Try

        Find_Index = I

    End Function
    ''' <summary>
    ''' The shorter overloads pass "" for no type filter, -1 for no sequence filter and -1 for the
    ''' default connection type.
    ''' </summary>
    Public Function Get_ExtDocs(ByVal student_ky As Int32) As Int32

        '   This function reads rows from the Documents table into the 
        '   current collection.
        ' 
        '           Returns  :  The number of Documents rows acquired.

        Return Get_ExtDocs(student_ky, "", -1, _
                (-1))

    End Function

    Public Function Get_ExtDocs(ByVal student_ky As Int32, _
                             ByVal docTyp As String) As Int32

        '   This function reads rows from the Documents table into the 
        '   current collection.
        ' 
        '           Returns  :  The number of Documents rows acquired.

        Return Get_ExtDocs(student_ky, docTyp, -1, (-1))

    End Function

    Public Function Get_ExtDocs(ByVal student_ky As Int32, _
                             ByVal docTyp As String, _
                             ByVal seqNum As Int32) As Int32

        '   This function reads rows from the Documents table into the 
        '   current collection.
        ' 
        '           Returns  :  The number of Documents rows acquired.

        Return Get_ExtDocs(student_ky, docTyp, seqNum, (-1))

    End Function

    ''' <summary>
    ''' Replaces the list with the student's matching rows and returns how many were loaded. On a
    ''' swallowed error it returns 0, though rows read before the failure stay in the list.
    ''' </summary>
    Public Function Get_ExtDocs(ByVal student_ky As Int32, ByVal docTyp As String, _
            ByVal seqNum As Int32, ByVal dbtyp As Int16) As Int32
        '   This function reads rows from the Documents table into the 
        '   current collection.
        ' 
        '           dbTyp  :  The DB Connection Type to use in the 
        '                LoadTable transaction.  
        '           Returns  :  The number of Documents rows acquired.
        Dim SQL As String
        Dim SqlQry As SqlDataReader = Nothing

        Try
            ' Clearing first makes the result reflect only this query and not earlier loads.
            Clear()
            If dbtyp = -1 Then
                dbtyp = StartDB.NA_Globals.DBType
            End If

            SQL = "Select * From " + lclTableName
            SQL += " Where Student_Key = " + student_ky.ToString

            ' The sequence filter applies only when a type is given; a seqNum of zero or less
            ' means every sequence of that type.
            If docTyp.Length > 0 Then
                SQL += " AND Document_Type = '" + docTyp.Trim.Replace("'", "''") + "'"
                If seqNum > 0 Then
                    ' For this one type, seqNum selects a block of ten by integer division: 23
                    ' gives 23 to 29, and 20 gives 20 to 29. The ToUpper comparison makes the type
                    ' test case-insensitive.
                    If docTyp.Trim.ToUpper = "VISIT DOCUS" Then
                        SQL += " AND Seq_No Between " + seqNum.ToString +
                            " And " + (seqNum \ 10 * 10 + 9).ToString
                    Else
                        SQL += " AND Seq_No = " + seqNum.ToString
                    End If
                End If
            End If

            SQL += " Order By " + lclDfltSortOrder

            SqlQry = StartDB.DB_Access.Run_SQL_Select(dbtyp, SQL)
            If SqlQry.HasRows Then
                '   Records exist.
                While SqlQry.Read
                    ' The new item is added first and then filled through its index, Count() - 1.
                    Me.Add(New ExtDocument)
                    With Me(Count() - 1)
                        ' Columns are read by position from Select *, so the table's column order
                        ' must be key, type, sequence, the two descriptions, file name, extension,
                        ' the two dates, then the blob.
                        .Student_Key = GenDB.CatchNullI(SqlQry, 0)
                        .Document_Type = GenDB.CatchNullC(SqlQry, 1)
                        .Seq_No = GenDB.CatchNullI(SqlQry, 2)

                        ' A row with a blank type or a negative sequence is blanked to the unset
                        ' values but stays in the list and is counted in the return value.
                        If .Document_Type.Length = 0 OrElse _
                            .Seq_No < 0 Then
                            '   Invalid records.
                            .Student_Key = -1
                            .Document_Type = ""
                            .Seq_No = -1
                            .ShortDescription = ""
                            .LongDescription = ""
                            .FileName = ""
                            .FileExtension = ""
                            .SaveDate = #1/1/1900#
                            .LastChangeDate = #1/1/1900#
                            .BlobData = Nothing
                        Else
                            .ShortDescription = GenDB.CatchNullC(SqlQry, 3)
                            .LongDescription = GenDB.CatchNullC(SqlQry, 4)
                            .FileName = GenDB.CatchNullC(SqlQry, 5)
                            .FileExtension = GenDB.CatchNullC(SqlQry, 6)
                            .SaveDate = GenDB.CatchNullD(SqlQry, 7)
                            .LastChangeDate = GenDB.CatchNullD(SqlQry, 8)
                            ' The BlobData setter turns a null blob from the reader into the
                            ' one-byte default.
                            .BlobData = GenDB.CatchNullY(SqlQry, 9)
                        End If

                    End With
                End While
            End If

            Get_ExtDocs = Count()

        Catch ex As System.Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(
                    Error_Handler.ErrActions.DisplayMsgBox Or _
                        Error_Handler.ErrActions.CreateLogEntry Or _
                        Error_Handler.ErrActions.ReturnMsgStr, 235134, _
                        "Error reading records from database.", ex, _
                        "No remedy is available.", lclClsName + ":Get_ExtDocs")
            If rethrow Then
                Throw
            End If
            ' Reached only when the handler chooses not to rethrow.
            Return 0
        Finally
            ' The reader is closed whether loading succeeded or failed.
            StartDB.DB_Access.CloseDataReader(SqlQry)
        End Try

    End Function

    ''' <summary>
    ''' Returns a new list that holds the same ExtDocument objects whose type matches
    ''' case-insensitively, so edits made through it also change items in this list. docTyp is ByRef
    ''' but is not modified.
    ''' </summary>
    Public Function Get_SubRecs(ByRef docTyp As String) As ExtDocuments
        '   This function searches the collection for all records 
        '   that are contained in the passed record set.
        Dim rtnList As New ExtDocuments

        For I As Integer = 0 To Count() - 1
            If String.Compare(Me.Item(I).Document_Type, docTyp, _
                        StringComparison.InvariantCultureIgnoreCase) = 0 Then
                rtnList.Add(Me.Item(I))
            End If
        Next

        Return rtnList

    End Function

    ''' <summary>
    ''' A record is writable when Student_Key is above 0, the type is not blank after trimming and
    ''' Seq_No is 0 or more; for example, Student_Key 0 fails, while Seq_No 0 passes.
    ''' </summary>
    Public Function RecordIsValid(ByRef rec As ExtDocument) As Boolean
        '   This function ensures that all key fields have valid data.
        With rec
            Return .Student_Key > 0 AndAlso _
                    .Document_Type.Trim.Length > 0 AndAlso _
                    .Seq_No > -1
        End With

    End Function

End Class
