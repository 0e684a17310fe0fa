Option Compare Text

Imports System.Data.SqlClient

''' <summary>
''' This generic class acts as the parent class for all manipulation of
''' the data base in general, and any table in the database in particular.
''' Therefore, to manipulate some table, one first defines a class based
''' on this generic class, and then creates an instance of this class.
''' </summary>
''' <typeparam name="ItemType"></typeparam>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(False)>
Public MustInherit Class GenericDBTable(Of ItemType As {IDBTable, New})
   Inherits List(Of ItemType)

#Region "Properties"

   ''' <summary>
   ''' Variables dependent on defining classes.
   ''' </summary>
   ''' <remarks></remarks>
   Private rethrow As Boolean = False
   Private lclClsName As String = "*"
   Private lclTableName As String = "*"
   Private lclObjType As String = "*"
   Private lclDfltSortOrder As String = "*"
   Private lclNeedKey As Boolean = False
   Private lclMirror As Boolean = False
   Private lclIgnoreInvalidRecs As Boolean = False

   Protected Sub New()
      InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
   End Sub

   Public Property IgnoreInvalidRecs() As Boolean
      Get
         Return lclIgnoreInvalidRecs
      End Get
      Set(value As Boolean)
         lclIgnoreInvalidRecs = value
      End Set
   End Property

   ''' <summary>
   ''' The name of theveriable portion of the SQL insert/update/select key word clauses
   ''' ("INSERT INTO ", "UPDATE ", and " FROM " respectively) which is built by
   ''' the derived class's constructor or TableName initialization logic.
   ''' </summary>
   ''' <value></value>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Property TableName() As String
      Get
         TableName = lclTableName
      End Get
      Set(ByVal value As String)
         If value.Trim.Length > 0 Then
            lclTableName = value.Trim
         End If
      End Set
   End Property

#End Region

#Region "Overridables"

   ''' <summary>
   ''' This routine gives the program the opportunity to assign default values for
   ''' any variable property in this component dependent on the defining class.
   ''' Usually, the developer will assign default values to the lcl vars in this
   ''' call; however, other components may bypass this call and set these value through
   ''' their property 'Let' calls.  The lcl var values should be set only if the property
   ''' is not set (hasn't been set by the other component).  If the lcl var includes the
   ''' variable portion to a table name or sql command, this routine should make the
   ''' appropriate updates if their is then a change in value.
   ''' </summary>
   ''' <param name="ClsName"></param>
   ''' <param name="TableName"></param>
   ''' <param name="ObjType"></param>
   ''' <param name="DfltSortOrder"></param>
   ''' <param name="NeedKey"></param>
   ''' <param name="Mirror"></param>
   ''' <param name="IgnoreInvalidRecs"></param>
   ''' <remarks></remarks>
   Friend MustOverride Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String,
                                         ByRef ObjType As String, ByRef DfltSortOrder As String,
                                         ByRef NeedKey As Boolean, ByRef Mirror As Boolean,
                                         ByRef IgnoreInvalidRecs As Boolean)

   ''' <summary>
   ''' Assures that the Key uniquely identifies the data row in the table.
   ''' The Key of the object passed may be referenced as an input,
   ''' modified as desired, and set as the return value.
   ''' </summary>
   ''' <param name="rec"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public MustOverride Function AssureKeyIsSet(ByRef rec As ItemType) As Integer

   ''' <summary>
   ''' Assures that the Key uniquely identifies the data row in the table.
   ''' The Key of the object passed may be referenced as an input,
   ''' modified as desired, and set as the return value.
   ''' </summary>
   ''' <param name="rec"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public MustOverride Function AssureKeyIsSet(ByRef rec As ItemType, ByVal nextKy As Integer) As Integer

   ''' <summary>
   ''' Returns an SQL statement which will delete a particular record,
   ''' when passed the value of the key.  A value of -1 for Ky indicates
   ''' that deletion is to be based on the primary key or ALL the records
   ''' are to be deleted (depending on the class; however, it should not
   ''' be -1);  other negative values may be used to indicate other possible
   ''' deletion behaviors.
   ''' </summary>
   ''' <param name="Ky"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public MustOverride Function BuildDeleteStatement(ByVal Ky As Integer) As String

   ''' <summary>
   ''' For the object passed, access the database and insert sub tables as needed.
   ''' </summary>
   ''' <param name="dbtyp"></param>
   ''' <param name="rec"></param>
   ''' <remarks></remarks>
   Public MustOverride Sub DB_Add_SubTables(ByVal dbtyp As Short,
                                            ByRef rec As ItemType)

   ''' <summary>
   ''' For the object passed, access the database and update sub tables as needed.
   ''' </summary>
   ''' <param name="dbtyp"></param>
   ''' <param name="rec"></param>
   ''' <remarks></remarks>
   Public MustOverride Sub DB_Update_SubTables(ByVal dbtyp As Short,
                                               ByRef rec As ItemType)

   ''' <summary>
   ''' This routine is used to handle properties which may be set when the
   ''' database detects that the connection to the database on the far end
   ''' had to be reconnected.
   ''' </summary>
   ''' <remarks></remarks>
   Public MustOverride Sub WhenConnDropped(ByRef rec As ItemType)

   ''' <summary>
   ''' Assures that the object being passed has sufficient information to
   ''' be valid in the database.
   ''' </summary>
   ''' <param name="rec"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public MustOverride Function RecordIsValid(ByRef rec As ItemType) As Boolean

#End Region


#Region "Subroutines and Functions"

   ''' <summary>
   ''' This routine loops through all items in the list and attaches a
   ''' a key value to any item does not already have a key set.  The
   ''' 'AssureKeyIsSet' routine shall update and return the highest key
   ''' number (unused) so that it may be given to the following records
   ''' which do not have a key set.
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub AssureAllKeysSet()
      Dim nxtKy As Integer = 0
      Dim j As Integer = 0

      For i As Integer = 0 To Me.Count - 1
         j = AssureKeyIsSet(Me(i), nxtKy)
         If j = -1 Then
            Exit For
         End If
         If j <> 0 Then
            nxtKy = j + 1
         End If
      Next

   End Sub

   ''' <summary>
   ''' Returns the delete statement built by the defining class for a key
   ''' value of -1.
   ''' </summary>
   ''' <remarks></remarks>
   Public Function BuildDeleteStatement() As String
      BuildDeleteStatement = BuildDeleteStatement(-1)
   End Function

   ''' <summary>
   ''' Returns the number of fields in this table
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Overloads Function ColumnCount(ByVal dbTyp As Short) As Integer
      ColumnCount = GenDB.ColumnCount(dbTyp, lclTableName)
   End Function

   ''' <summary>
   ''' Simple routine to return the number of elements in the list.
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Shadows Function Count() As Integer
      Count = MyBase.Count
   End Function

   ''' <summary>
   ''' Add records in the list to the database.  It is assumed that
   ''' the records do not exist in the database; if they do, then a
   ''' primary key violation will be reported.
   ''' </summary>
   ''' <remarks></remarks>
   Public Overloads Sub DB_Add()
      DB_Add(-1)
   End Sub
   Public Overloads Sub DB_Add(ByVal dbtyp As Short)
      Dim i As Integer
      Dim AutoCommit As Boolean

      If Me.Count <> 0 Then
         AssureAllKeysSet()
         SafeNativeMethods.Do_Events()

         Try
            AutoCommit = StartDB.DB_Access.KeepConnectionOpen
            If Not AutoCommit Then
               StartDB.DB_Access.Transaction("Begin")
            End If

            For i = 0 To Me.Count - 1
               DB_AddRec(Me(i), dbtyp)
               SafeNativeMethods.Do_Events()
            Next

            If Not AutoCommit Then
               StartDB.DB_Access.Transaction("Commit")
            End If
         Catch ex As Exception
            If Not AutoCommit Then
               StartDB.DB_Access.Transaction("Rollback")
            End If
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235001,
                                                                "Error adding records to database.", ex,
                                                                "No remedy is available.", lclClsName & ":DB_Add")
            If rethrow Then
               Throw
            End If
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Adds the specific record to the database based on the data in
   ''' the record passed.  An exception is thrown if a record with
   ''' the same key value is already present in the database.
   ''' </summary>
   ''' <param name="add_rec"></param>
   ''' <remarks></remarks>
   Overloads Sub DB_AddRec(ByRef add_rec As ItemType)
      DB_AddRec(add_rec, -1)
   End Sub

   Overloads Sub DB_AddRec(ByRef add_rec As ItemType,
                           ByVal dbtyp As Short)
      Dim SqlCmd As String, ErrMsg As String, rc As Integer = 0
      Dim ra As Long, ex As Exception

      Try
         If lclNeedKey Then
            AssureKeyIsSet(add_rec)
         End If

         If RecordIsValid(add_rec) Then
            SqlCmd = "INSERT INTO " & lclTableName & " VALUES ("
            If dbtyp = -1 Then
               SqlCmd &= CObj(add_rec).Text(",") & ")"

               Try
                  ra = 0
                  StartDB.DB_Access.Run_SQL_Cmd(StartDB.NA_Globals.DBType, SqlCmd, rc, ra, 0)
                  DB_Add_SubTables(dbtyp, add_rec)
                  If lclMirror Then
                     Try
                        DB_AddRec(add_rec, DBTypes.MSAccess)
                     Catch ex
                        StartDB.DB_Access.Error_Hndlr.Clear()
                     End Try
                  End If

                  If StartDB.DB_Access.ConnectionDropped Then
                     WhenConnDropped(add_rec)
                  End If

               Catch ex
                  If GenDB.Is_DupKey_Err(rc) Then
                     If SqlCmd.StartsWith("INSERT INTO TablesUpdated") Then
                        rc = 0
                     Else
                        StartDB.DB_Access.Error_Hndlr.Clear()
                        DB_UpdRec(add_rec, dbtyp)
                     End If
                  Else
                     ErrMsg = "Error when attempting to insert " & lclObjType & " in database."
                     If SqlCmd.Length = 0 Then
                        ErrMsg &= CRLF & "Possible SQL Injection attack."
                     End If
                     ErrMsg &= CRLF & lclObjType & " not Added!"
                     rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235002,
                                                                         ErrMsg, ex,
                                                                         "No remedy is available.",
                                                                         lclClsName & ":DB_AddRec")
                     If rethrow Then
                        Throw
                     End If
                  End If
               End Try
            Else
               SqlCmd &= CObj(add_rec).Text(",") & ")"

               Try
                  StartDB.DB_Access.Run_SQL_Cmd(dbtyp, SqlCmd, rc)
                  DB_Add_SubTables(dbtyp, add_rec)
               Catch ex
                  rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.RecordOnly, 235003,
                                                                      "Error adding record to database.", ex,
                                                                      "No remedy is available.", lclClsName & ":DB_AddRec")
                  StartDB.DB_Access.Error_Hndlr.Clear()
                  If rethrow Then
                     Throw
                  End If
               End Try
            End If
         Else
            If Not lclIgnoreInvalidRecs Then
               Throw New System.Data.InvalidConstraintException("Record does not have sufficient information to be added to table " & lclTableName)
            End If
         End If
      Catch ex
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235004,
                                                             "Error adding record to database.", ex,
                                                             "No remedy is available.", lclClsName & ":DB_AddRec")
         If rethrow Then
            Throw
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Update all of the records in the database based on the data
   ''' in the list. If a record is not found in the database, meaning
   ''' that a record with the same key values is not found, then the record
   ''' is added.
   ''' </summary>
   ''' <remarks></remarks>
   Public Overloads Sub DB_Update()
      DB_Update(-1, -1)
   End Sub
   Public Overloads Sub DB_Update(ByVal dbtyp As Short)
      DB_Update(dbtyp, -1)
   End Sub
   Public Overloads Sub DB_Update(ByVal Ky As Integer)
      DB_Update(-1, Ky)
   End Sub
   Public Overloads Sub DB_Update(ByVal dbtyp As Short, ByVal Ky As Integer)
      Dim DelKey As String = "", i As Integer, rc As Integer = 0, typ As Short = dbtyp, aff As Long = 0

      If Me.Count <> 0 OrElse Ky >= 0 Then
         Try
            If dbtyp = -1 Then
               typ = StartDB.NA_Globals.DBType
            End If

            AssureAllKeysSet()
            'deletion key for all rows (-1) or specific row=['Ky']
            DelKey = BuildDeleteStatement(Ky)
         Catch ex As Exception
            rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235149,
                                                                "Error preparing to update records in database.", ex,
                                                                "No remedy is available.", lclClsName & ":DB_Update")
            If rethrow Then
               Throw
            End If
         End Try

         If DelKey.Trim.Length > 0 Then
            Dim AutoCommit As Boolean = StartDB.DB_Access.KeepConnectionOpen

            Try
               If Not AutoCommit Then
                  StartDB.DB_Access.Transaction("Begin")
               End If

               StartDB.DB_Access.Run_SQL_Cmd(typ, DelKey, rc, aff, 0)  'remove ALL items from file
               'Keep others updated too if required!!!!
               If typ <> DBTypes.MSAccess AndAlso lclMirror Then
                  StartDB.DB_Access.Run_SQL_Cmd(DBTypes.MSAccess, DelKey, rc)  'remove ALL items from file
               End If
               SafeNativeMethods.Do_Events()
               For i = 0 To Me.Count - 1
                  'Would like to avoid the DB_UPDREC(0)
                  'UPDATE/INSERT logic and go straight
                  'to the UPDATE, but...
                  DB_UpdRec(Me(i), dbtyp)
                  SafeNativeMethods.Do_Events()
               Next

               If Not AutoCommit Then
                  StartDB.DB_Access.Transaction("Commit")
               End If
            Catch ex As Exception
               If Not AutoCommit Then
                  StartDB.DB_Access.Transaction("Rollback")
               End If
               rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235005,
                                                                   "Error updating records in database.", ex,
                                                                   "No remedy is available.", lclClsName & ":DB_Update")
               If rethrow Then
                  Throw
               End If
            End Try
         End If
      End If
   End Sub

   ''' <summary>
   ''' Update records in the database based on the data in the record
   ''' passed. If a record is not found in the database, meaning that
   ''' a record with the same key values is not found, then the record
   ''' is added.
   ''' </summary>
   ''' <param name="newitm"></param>
   ''' <remarks></remarks>
   Public Overloads Sub DB_UpdRec(ByRef newitm As ItemType)
      DB_UpdRec(newitm, -1)
   End Sub
   Public Overloads Sub DB_UpdRec(ByRef newitm As ItemType, ByVal dbtyp As Short)
      Dim UpdCmd As String = "", rc As Integer = 0, typ As Short = 0, ra As Long = 0, ex As Exception

      Try
         If dbtyp = -1 Then
            typ = StartDB.NA_Globals.DBType
         Else
            typ = dbtyp
         End If

         If RecordIsValid(newitm) Then
            UpdCmd = "UPDATE " & lclTableName & newitm.BuildUpdateStatement()
            If dbtyp = -1 Then
               Try
                  StartDB.DB_Access.Run_SQL_Cmd(typ, UpdCmd, rc, ra, 2)
                  If ra = 0 Then
                     If rc = 2601 Then
                        UpdCmd = "SQL error: duplicate key violation on table " & lclTableName & " (rc=" & rc.ToString & ")."
                        Throw New System.UnauthorizedAccessException(UpdCmd)
                     End If
                     DB_AddRec(newitm, dbtyp)
                  Else
                     DB_Update_SubTables(dbtyp, newitm)
                     If lclMirror Then
                        Try
                           DB_UpdRec(newitm, DBTypes.MSAccess)
                        Catch ex
                           StartDB.DB_Access.Error_Hndlr.Clear()
                        End Try
                     End If

                     If StartDB.DB_Access.ConnectionDropped Then
                        WhenConnDropped(newitm)
                     End If
                  End If
               Catch ex
                  UpdCmd = "Error when attempting to update " & lclObjType & " in database."
                  UpdCmd &= CRLF & lclObjType & " not Updated!"
                  rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235006,
                                                                      UpdCmd, ex,
                                                                      "No remedy is available.", lclClsName & ":DB_UpdRec")
                  If rethrow Then
                     Throw
                  End If
               End Try
            Else
               Try
                  StartDB.DB_Access.Run_SQL_Cmd(typ, UpdCmd, rc, ra)
                  If ra = 0 Then
                     DB_AddRec(newitm, dbtyp)
                  Else
                     DB_Update_SubTables(dbtyp, newitm)
                  End If
               Catch ex
                  rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.RecordOnly, 235007,
                                                                      "Error updating record in database.", ex,
                                                                      "No remedy is available.", lclClsName & ":DB_UpdRec")
                  StartDB.DB_Access.Error_Hndlr.Clear()
               End Try
            End If
         Else
            If Not lclIgnoreInvalidRecs Then
               Dim ex1 As New System.Data.InvalidConstraintException("Record does not have sufficient information to be updated in table " & lclTableName)
               Throw ex1
            End If
         End If
      Catch ex
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235008,
                                                             "Error updating record in database.", ex,
                                                             "No remedy is available.", lclClsName & ":DB_UpdRec")
         If rethrow Then
            Throw
         End If
      End Try
   End Sub

   ''' <summary>
   ''' Returns the number of records loaded when the database is
   ''' accessed based on the class calling this routine.  The records
   ''' are based on the records which meet the criteria passed to this call.
   ''' Using only class specific attributes, this routine builds the
   ''' SQL command statement.
   ''' </summary>
   ''' <param name="stmt"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Function Load_col(stmt As String) As Integer
      Load_col = Load_col(stmt, True, -1)
   End Function
   Public Function Load_col(stmt As String, withSubData As Boolean) As Integer
      Load_col = Load_col(stmt, withSubData, -1)
   End Function
   Public Function Load_col(stmt As String, dbtyp As Short) As Integer
      Load_col = Load_col(stmt, True, dbtyp)
   End Function
   Public Function Load_col(stmt As String, withSubData As Boolean, dbtyp As Short) As Integer
      Dim SqlCmd As String = "", ex As Exception, tries As Integer

      Try
         If dbtyp = -1 Then
            dbtyp = StartDB.NA_Globals.DBType
         ElseIf dbtyp <> DBTypes.MSAccess AndAlso dbtyp <> DBTypes.SQLServer Then
            Return 0
         End If

         If (stmt & "      ").Substring(0, 6).ToUpper = "SELECT" Then
            SqlCmd = stmt
         Else
            SqlCmd = "SELECT * FROM " & lclTableName & " (Nolock)"
            If stmt.Trim.Length > 0 Then
               SqlCmd = SqlCmd & " WHERE " & stmt
            End If
         End If

         If SqlCmd.IndexOf("Order By", StringComparison.CurrentCultureIgnoreCase) < 0 Then
            SqlCmd = SqlCmd & " Order By " & lclDfltSortOrder
         End If

         If dbaTrace Then
            logit.LogMulti("GenericDBTable.Load_col: Select statement = " & SqlCmd)
         End If

         tries = 2
         Dim dr As SqlDataReader = Nothing
         Do
            Try
               tries -= 1
               dr = StartDB.DB_Access.Run_SQL_Select(dbtyp, SqlCmd)
               Return Load_DataReader(dr, withSubData, dbtyp)
            Catch ics As InvalidCastException
               If tries > 0 Then
                  Dim Msg As String = "GenericDBTable.Load_col: Table=" & lclTableName & CRLF
                  Msg &= "Select Statement: " & SqlCmd & CRLF
                  Msg &= "Error: " & ics.Message
                  logit.LogMulti(Msg)
                  StartDB.DB_Access.CloseDataReader(dr)
                  StartDB.DB_Access.CloseConnection(False)
               Else
                  logit.LogMulti("GenericDBTable.Load_col: Error(1) - " & ics.Message)
                  Throw
               End If
            Catch rpt As IndexOutOfRangeException
               If tries > 0 Then
                  Dim Msg As String = "GenericDBTable.Load_col: Table=" & lclTableName & CRLF
                  Msg &= "Select Statement: " & SqlCmd & CRLF
                  Msg &= "Error: " & rpt.Message
                  logit.LogMulti(Msg)
                  StartDB.DB_Access.CloseDataReader(dr)
                  StartDB.DB_Access.CloseConnection(False)
               Else
                  logit.LogMulti("GenericDBTable.Load_col: Error(2) - " & rpt.Message)
                  Throw
               End If
            Finally
               StartDB.DB_Access.CloseDataReader(dr)
            End Try
         Loop
      Catch ex
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235009,
                                                             "Error loading records from database.", ex,
                                                             "No remedy is available.", lclClsName & ":Load_col")
         If rethrow Then
            logit.LogMulti("GenericDBTable.Load_col: Error(3) - " & ex.Message)
            Throw
         End If
      End Try
   End Function

   ''' <summary>
   ''' Adds items from the data reader to this collection for the table
   ''' represented by this class.  A Byte value greater than zero represnts
   ''' "Partial" data as defined by the table class.
   ''' </summary>
   ''' <param name="dr"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Function Load_DataReader(ByRef dr As SqlDataReader, withSubData As Boolean, dbtyp As Short) As Integer
      Dim rc As Integer = 0, ItmIn As ItemType, ex As Exception

      Try
         If dr.HasRows Then
            Do While dr.Read()
               SafeNativeMethods.Do_Events()
               ItmIn = New ItemType
               Try
                  ItmIn.FillSQL(dr)
                  Me.Add(ItmIn)
                  rc = rc + 1
               Catch ex
                  rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235164,
                                                                      "Error loading data records from SQL database using 'FillSQL'.", ex,
                                                                      "No remedy is available.", lclClsName & ":Load_DataReader")
                  If rethrow Then
                     logit.LogMulti("GenericDBTable.Load_DataReader: Error(1) - " & ex.Message)
                     Throw
                  End If
               End Try
               SafeNativeMethods.Do_Events()
               If dr.IsClosed Then
                  Exit Do
               End If
            Loop
         End If
      Catch ex
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235011,
                                                             "Error loading data records from SQL database.", ex,
                                                             "No remedy is available.", lclClsName & ":Load_DataReader")
         If rethrow Then
            logit.LogMulti("GenericDBTable.Load_DataReader: Error(2) - " & ex.Message)
            Throw
         End If
      Finally
         StartDB.DB_Access.CloseDataReader(dr)
      End Try

      Try
         If withSubData Then
            If rc > 0 Then
               For i2 As Integer = 0 To Me.Count - 1
                  Me.Item(i2).GetSubData(dbtyp)
                  SafeNativeMethods.Do_Events()
               Next
            End If
         End If
      Catch ex
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235011,
                                                             "Error loading sub-data records from SQL database.", ex,
                                                             "No remedy is available.", lclClsName & ":Load_DataReader")
         If rethrow Then
            logit.LogMulti("GenericDBTable.Load_DataReader: Error(3) - " & ex.Message)
            Throw
         End If
      End Try

      Return rc
   End Function

#End Region

End Class

<System.Runtime.InteropServices.ComVisible(False)>
Public MustInherit Class GenericDBTableWithDeletes(Of ItemType As {IDBTable, New})
   Inherits GenericDBTable(Of ItemType)

#Region "Properties"

   ''' <summary>
   ''' Variables dependent on defining classes.
   ''' </summary>
   ''' <remarks></remarks>
   Private rethrow As Boolean = False
   Private lclClsName As String = "*"
   Private lclTableName As String = "*"
   Private lclObjType As String = "*"
   Private lclDfltSortOrder As String = "*"
   Private lclNeedKey As Boolean = False
   Private lclMirror As Boolean = False
   Private lclIgnoreInvalidRecs As Boolean = False

   Protected Sub New()
      InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
   End Sub

#End Region


#Region "Overridables"

   ''' <summary>
   ''' When passed the primary key (Ky), this routine deletes the specific
   ''' record in the database based on primary key for the particular table
   ''' for which this component is being designed.
   ''' </summary>
   ''' <param name="dbtyp"></param>
   ''' <param name="key1"></param>
   ''' <remarks></remarks>
   Public MustOverride Overloads Sub DB_Delete(ByVal dbtyp As Short,
                                               ByVal key1 As Integer, ByVal key2 As Integer,
                                               ByVal key3 As Integer)
   ''' <summary>
   ''' When passed the primary key (Ky), this routine deletes the specific
   ''' record in the database based on primary key for the particular table
   ''' for which this component is being designed.
   ''' </summary>
   ''' <param name="dbtyp"></param>
   ''' <param name="key1"></param>
   ''' <remarks></remarks>
   Public MustOverride Overloads Sub DB_Delete(ByVal dbtyp As Short,
                                               ByVal key1 As Integer, ByVal key2 As Integer,
                                               ByVal key3 As String)
   ''' <summary>
   ''' When passed the primary key (Ky), this routine deletes the specific
   ''' record in the database based on primary key for the particular table
   ''' for which this component is being designed.
   ''' </summary>
   ''' <param name="dbtyp"></param>
   ''' <param name="key1"></param>
   ''' <remarks></remarks>
   Public MustOverride Overloads Sub DB_Delete(ByVal dbtyp As Short,
                                               ByVal key1 As Integer, ByVal key2 As String,
                                               ByVal key3 As Integer)
   ''' <summary>
   ''' When passed the primary key (Ky), this routine deletes the specific
   ''' record in the database based on primary key for the particular table
   ''' for which this component is being designed.
   ''' </summary>
   ''' <param name="dbtyp"></param>
   ''' <param name="key1"></param>
   ''' <remarks></remarks>
   Public MustOverride Overloads Sub DB_Delete(ByVal dbtyp As Short,
                                               ByVal key1 As Integer, ByVal key2 As String,
                                               ByVal key3 As String)
#End Region

#Region "Subroutines and Functions"

   ''' <summary>
   ''' Delete a single record in the database using the primary key.
   ''' </summary>
   ''' <param name="dbtyp"></param>
   ''' <param name="key1"></param>
   ''' <remarks></remarks>
   Public Overloads Sub DB_Delete(ByVal dbtyp As Short,
                                  ByVal key1 As Integer)
      DB_Delete(dbtyp, key1, -1, -1)
   End Sub
   Public Overloads Sub DB_Delete(ByVal dbtyp As Short,
                                  ByVal key1 As Integer, ByVal key2 As Integer)
      DB_Delete(dbtyp, key1, key2, -1)
   End Sub
   Public Overloads Sub DB_Delete(ByVal dbtyp As Short,
                                  ByVal key1 As Integer, ByVal key2 As String)
      DB_Delete(dbtyp, key1, key2, -1)
   End Sub
   Public Overloads Sub DB_Delete_Sub(ByVal dbtyp As Short, ByVal sqlStmt As String,
                                      ByVal key1 As Integer, ByVal key2 As Integer, ByVal key3 As Integer)
      Dim RC As Integer = 0

      Try
         StartDB.DB_Access.Run_SQL_Cmd(dbtyp, sqlStmt, RC)
      Catch ex As Exception
         Dim ErrMsg As String = "Error when attempting to delete " & lclObjType & "(s) in database."
         ErrMsg &= CRLF & lclObjType & "(s) not Deleted!"
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235085,
                                                             ErrMsg, ex,
                                                             "No remedy is available.", lclClsName & ":DB_Delete")
         If rethrow Then
            Throw
         End If
      End Try
   End Sub
   Public Overloads Sub DB_Delete_Sub(ByVal dbtyp As Short, ByVal sqlStmt As String,
                                      ByVal key1 As Integer, ByVal key2 As Integer, ByVal key3 As String)
      Dim RC As Integer = 0

      Try
         StartDB.DB_Access.Run_SQL_Cmd(dbtyp, sqlStmt, RC)
      Catch ex As Exception
         Dim ErrMsg As String = "Error when attempting to delete " & lclObjType & "(s) in database."
         ErrMsg &= CRLF & lclObjType & "(s) not Deleted!"
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235086,
                                                             ErrMsg, ex,
                                                             "No remedy is available.", lclClsName & ":DB_Delete")
         If rethrow Then
            Throw
         End If
      End Try
   End Sub
   Public Overloads Sub DB_Delete_Sub(ByVal dbtyp As Short, ByVal sqlStmt As String,
                                      ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As Integer)
      Dim RC As Integer = 0

      Try
         StartDB.DB_Access.Run_SQL_Cmd(dbtyp, sqlStmt, RC)
      Catch ex As Exception
         Dim ErrMsg As String = "Error when attempting to delete " & lclObjType & "(s) in database."
         ErrMsg &= CRLF & lclObjType & "(s) not Deleted!"
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235087,
                                                             ErrMsg, ex,
                                                             "No remedy is available.", lclClsName & ":DB_Delete")
         If rethrow Then
            Throw
         End If
      End Try
   End Sub
   Public Overloads Sub DB_Delete_Sub(ByVal dbtyp As Short, ByVal sqlStmt As String,
                                      ByVal key1 As Integer, ByVal key2 As String, ByVal key3 As String)
      Dim RC As Integer = 0

      Try
         StartDB.DB_Access.Run_SQL_Cmd(dbtyp, sqlStmt, RC)
      Catch ex As Exception
         Dim ErrMsg As String = "Error when attempting to delete " & lclObjType & "(s) in database."
         ErrMsg &= CRLF & lclObjType & "(s) not Deleted!"
         rethrow = StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.AllStop, 235088,
                                                             ErrMsg, ex,
                                                             "No remedy is available.", lclClsName & ":DB_Delete")
         If rethrow Then
            Throw
         End If
      End Try
   End Sub

#End Region

End Class
