''' <summary>
''' Manages a student's IHP records as a typed collection built on GenericDBTable, overriding its
''' hooks for keys, delete statements, record validation and sub-table saves. The constructor passes
''' its own fields by reference to InitLocalVars, so the class name, table name and sort order are
''' set before any SQL is built from them. DB_Delete removes related NicNoc rows and "EAP" external
''' documents, then the IHP rows, inside one transaction that rolls back if any step throws.
''' Sub-table saves write NicNocs and free-form EAP text; when updating, records with IHP_No of 1000
''' or more take the EAP-document path.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> Public Class IHPs : Inherits GenericDBTable(Of IHP)
    Public Const TblName As String = "IHPZ"   'the flag Student.Modified knows this table by

   ''' <summary>
   ''' Holds the result of HandleError, which decides whether DB_Delete throws the caught exception
   ''' again after rolling back.
   ''' </summary>
   Private rethrow As Boolean

   'Private varibles
   Private lclClsName As String
   Private lclTableName As String
   Private lclObjType As String
   Private lclDfltSortOrder As String
   Private lclNeedKey As Boolean
   Private lclMirror As Boolean
   Private lclIgnoreInvalidRecs As Boolean

   Public Sub New()
      InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
   End Sub

   Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
      ClsName = "IHPs"
      TableName = "IHPs"
      ObjType = "IHP"
      ' Records are ordered by student, then by IHP number, then by sequence.
      DfltSortOrder = "Student_Key, IHP_No, Seq_No"
      NeedKey = False
      IgnoreInvalidRecs = True
   End Sub

#Region "Key maint"

   ''' <summary>
   ''' Neither overload changes rec. The key parts (Student_Key, IHP_No, Seq_No) are never generated
   ''' here, so callers must set them before saving.
   ''' </summary>
   Public Overrides Function AssureKeyIsSet(ByRef rec As IHP) As Integer
      Return -1
   End Function
   Public Overrides Function AssureKeyIsSet(ByRef rec As IHP, ByVal nextKy As Integer) As Integer
      Return -1
   End Function

#End Region

   ''' <summary>
   ''' With an empty collection, every row for Ky is deleted, or an empty string is returned when Ky
   ''' is 0 or less. Otherwise, the statement deletes the first item's student rows whose (IHP_No,
   ''' Seq_No) pair is not held in the collection, so exactly the loaded pairs survive. This assumes
   ''' every item shares item 0's Student_Key.
   ''' </summary>
   Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
      Dim SQL As New System.Text.StringBuilder

      If Count() = 0 Then
         If Ky > 0 Then
            SQL.Append("Delete From " & lclTableName)
            SQL.Append(" Where Student_Key = " & Ky.ToString)
         End If
      Else
            SQL.Append("Delete From " & lclTableName)
            SQL.Append(" Where Student_Key = " & Item(0).Student_Key.ToString)
            SQL.Append(" And Not (")
            For ix As Integer = 0 To Count() - 1
               If ix > 0 Then
                  SQL.Append(" OR ")
               End If
            SQL.Append("(IHP_No = " & Prep_Fld(Me.Item(ix).IHP_No))
            SQL.Append(" And Seq_No = " & Prep_Fld(Me.Item(ix).Seq_No) & ")")
            Next
            SQL.Append(")")
         End If
         Return SQL.ToString
   End Function


   Public Overloads Shared Function Copy(ByRef rec As IHP) As IHP
      Return rec.Copy
   End Function
   ''' <summary>
   ''' Returns the base collection's Count.
   ''' </summary>
   Public Overloads Function Count() As Integer
      Return MyBase.Count
   End Function

   'Database calls
   Public Overloads Sub DB_Delete(ByVal dbtyp As Int16, ByVal student_ky As Integer)
      ' In these shorter overloads, -1 means "not specified", which widens the delete to every IHP
      ' or every sequence.
      Call DB_Delete(dbtyp, student_ky, -1, -1)
   End Sub
   Public Overloads Sub DB_Delete(ByVal dbtyp As Int16, ByVal student_ky As Integer, ByVal IHP_No As Int16)
      Call DB_Delete(dbtyp, student_ky, IHP_No, -1)
   End Sub
   Public Overloads Sub DB_Delete(ByVal dbtyp As Int16, ByVal student_ky As Integer, ByVal IHP_No As Int16, ByVal Seq_No As Integer)
      Dim sql As String
      Dim dbType As Int16
      Dim rowsAffected As Integer = 0
      Dim newID As Long = 0

      Try
         'Set dbtype with default, if needed
         If dbtyp = -1 Then
            ' A dbtyp of -1 selects the global default database type.
            dbType = NA_Globals.DBType
         Else
            dbType = dbtyp
         End If

         'Remove record from IHP_NicNoc table
         Dim nnObj As New IHP_NicNocs

         'Remove any related records from the ExtDocs table
         Dim edObj As New ExtDocuments

         ' Commit runs only after the child deletes and the IHP delete have all finished; any
         ' exception skips it and reaches the Catch, which rolls back.
         DB_Access.Transaction("Begin")

         sql = "DELETE FROM " & lclTableName
         sql &= " WHERE Student_Key = " & student_ky.ToString()
         ' An IHP_No of 0 or less deletes the whole student. Unlike Get_IHPs, a Seq_No of 0 counts
         ' here as a specific sequence, since only -1 means all. When no sequence is given, 0 is
         ' passed as the EAP document sequence.
         If IHP_No > 0 Then
            sql &= " AND IHP_No = " & IHP_No.ToString
            If Seq_No > -1 Then
               sql &= " AND Seq_No = " & Seq_No.ToString
               Call nnObj.DB_Delete(student_ky, IHP_No, Seq_No, (dbType))     'Remove any related records from the IHP_NicNoc table
               Call edObj.DB_Delete(dbType, student_ky, "EAP", Seq_No)        'Remove any related records from the ExtDocs table
            Else
               Call nnObj.DB_Delete(student_ky, IHP_No, -1, (dbType))   'Remove any related records from the IHP_NicNoc table
               Call edObj.DB_Delete(dbType, student_ky, "EAP", 0)        'Remove any related records from the ExtDocs table
            End If
         Else
            Call nnObj.DB_Delete(student_ky, -1, -1, (dbType))        'Remove any related records from the IHP_NicNoc table
            Call edObj.DB_Delete(dbType, student_ky, "EAP", 0)       'Remove any related records from the ExtDocs table
         End If

         ' The IHP rows are removed last, after their NicNoc and ExtDocs rows.
         Call DB_Access.Run_SQL_Cmd((dbType), sql, rowsAffected, newID)

         DB_Access.Transaction("Commit")

      Catch ex As Exception
         DB_Access.Transaction("Rollback")
         rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.CATCH_THROW, 235158, "Error deleting records from database.", ex, "No remedy is available.", lclClsName & ":DB_Delete")
         ' When HandleError returns False, the error is absorbed after the rollback and the caller
         ' sees a normal return.
         If rethrow Then Throw
      End Try

   End Sub

   ''' <summary>
   ''' NicNocs are added only when the list has entries. A blank or whitespace-only FreeFormEAP
   ''' stores no document. Otherwise, the text is saved as an "EAP" ExtDocument keyed by student and
   ''' Seq_No, with SaveDate taken from the record's ChangeDate and LastChangeDate set to now.
   ''' </summary>
   Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Int16, ByRef rec As IHP)
      'Find any sub-tables objects and add them here
      If rec.NicNocs.Count > 0 Then
         Call rec.NicNocs.DB_Add(dbtyp)
      End If

      If rec.FreeFormEAP.Trim.Length > 0 Then
         Dim edObj As New ExtDocuments
         Dim edRec As New ExtDocument
         With edRec
            .Student_Key = rec.Student_Key
            .Document_Type = "EAP"
            .Seq_No = rec.Seq_No
            .SaveDate = rec.ChangeDate
            .LastChangeDate = Date.Now
            .BlobData = StringToByteArray(rec.FreeFormEAP)
         End With
         Call edObj.DB_AddRec(edRec, dbtyp)
      End If
   End Sub

   ''' <summary>
   ''' For IHP_No below 1000, only existing NicNocs flagged Modified are written. For 1000 and
   ''' above, blank EAP text deletes that sequence's document, and any other text updates it in
   ''' place.
   ''' </summary>
   Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Int16, ByRef rec As IHP)
      'Find any sub-tables objects that have pending changes and save them here
      If rec.IHP_No < 1000 Then
         'Modify existing NicNocs
         If rec.NicNocs.Modified Then
            Call rec.NicNocs.DB_Update(dbtyp, rec.Student_Key)
         End If
         'Do NOT add new NicNocs here.
      Else
         Dim edObj As New ExtDocuments

         If rec.FreeFormEAP.Trim.Length = 0 Then
            Call edObj.DB_Delete(dbtyp, rec.Student_Key, "EAP", rec.Seq_No)
         Else
            Dim edRec As New ExtDocument
            With edRec
               .Student_Key = rec.Student_Key
               .Document_Type = "EAP"
               .Seq_No = rec.Seq_No
               .SaveDate = rec.ChangeDate
               .LastChangeDate = Date.Now
               .BlobData = StringToByteArray(rec.FreeFormEAP)
            End With
            Call edObj.DB_UpdRec(edRec, dbtyp)
         End If
      End If
   End Sub

   Public Overloads Function Get_IHPs(ByVal student_ky As Integer) As Integer
      Return Get_IHPs(student_ky, -1, -1, -1)
   End Function
   Public Overloads Function Get_IHPs(ByVal student_ky As Integer, ByVal IHP_No As Int16) As Integer
      Return Get_IHPs(student_ky, IHP_No, -1, -1)
   End Function
   Public Overloads Function Get_IHPs(ByVal student_ky As Integer, ByVal IHP_No As Int16, ByVal Seq_No As Integer) As Integer
      Return Get_IHPs(student_ky, IHP_No, Seq_No, -1)
   End Function
   ''' <summary>
   ''' The collection is cleared first, so afterwards it holds only the rows just loaded. The Seq_No
   ''' filter applies only when IHP_No is positive, and only when Seq_No is also positive. The
   ''' return value is whatever Load_col returns.
   ''' </summary>
   Public Overloads Function Get_IHPs(ByVal student_ky As Integer, ByVal IHP_No As Int16, ByVal Seq_No As Integer, ByVal dbtyp As Int16) As Integer

      Me.Clear()
      If dbtyp = -1 Then dbtyp = NA_Globals.DBType
      Dim Condtn As String = "Student_Key = " & student_ky.ToString

      If IHP_No > 0 Then
         Condtn &= " AND IHP_No = " & IHP_No.ToString
         If Seq_No > 0 Then Condtn &= " AND Seq_No = " & Seq_No.ToString
      End If

      Return Me.Load_col(Condtn, dbtyp)

   End Function

   Public Overloads Function Get_Index(ByVal ky As Int16) As Integer
      Return Get_Index(ky, -1)
   End Function
   Public Overloads Function Get_Index(ByVal ky As Int16, ByVal seqnum As Integer) As Integer
      'Retrieve Key and return the array index or -1 on error
      Dim index As Integer = -1
      ' A seqnum of -1 matches any sequence, so the first record with that IHP_No wins; for
      ' example, with records (2,1) and (2,3), Get_Index(2) returns 0 and Get_Index(2,3) returns
      ' 1.
      Dim haveSeq As Boolean = (seqnum > -1)

      For ix As Integer = 0 To Count() - 1
         If (ky = Me.Item(ix).IHP_No) Then
            If haveSeq Then
               If seqnum = Me.Item(ix).Seq_No Then
                  index = ix
                  Exit For
               End If
            Else
               index = ix
               Exit For
            End If
         End If
      Next
      Return index
   End Function

   'Support calls

   Public Function GetHighestIHP_No() As Integer
      'Return the highest IHP_No
      Dim hiKy As Integer = 0

      ' IHP numbers of 1000 and above are skipped, and 0 is returned when nothing qualifies; for
      ' example, IHP_Nos 2, 5 and 1001 give 5.
      For ix As Integer = 0 To Count() - 1
         With Me.Item(ix)
            If .IHP_No > hiKy AndAlso .IHP_No < 1000 Then hiKy = .IHP_No
         End With
      Next

      Return hiKy

   End Function

   ''' <summary>
   ''' Returns the largest Seq_No among records with this IHP_No, or 0 when there are none.
   ''' </summary>
   Public Function MostRecentSeq_No(ByVal ihpKy As Short) As Integer
      Dim seqNo As Integer = 0

      For ix As Integer = 0 To Count() - 1
         With Me.Item(ix)
            If .IHP_No = ihpKy AndAlso .Seq_No > seqNo Then
               seqNo = .Seq_No
            End If
         End With
      Next

      Return seqNo

   End Function

   Public Function MostRecentSeq_No(ByVal ihpKy As Short, ByVal asofDate As Date) As Integer
      Dim seqNo As Integer = 0

      For ix As Integer = 0 To Count() - 1
         With Me.Item(ix)
            ' Both date bounds are inclusive, so a record whose ToDate equals asofDate still
            ' counts.
            If .IHP_No = ihpKy AndAlso .FromDate <= asofDate AndAlso .ToDate >= asofDate AndAlso .Seq_No > seqNo Then
               seqNo = .Seq_No
            End If
         End With
      Next

      Return seqNo

   End Function

   Public Overrides Function RecordIsValid(ByRef rec As IHP) As Boolean
      'If we have an invalid record then we will return false for it to be tossed
      With rec
         ' Both IHP_No and Student_Key must be positive; a zero or negative value in either makes
         ' the record invalid.
         If .IHP_No <= 0 OrElse .Student_Key <= 0 Then Return False
       End With

      Return True
   End Function

   ''' <summary>
   ''' A dropped connection needs no per-record cleanup for this table.
   ''' </summary>
   Public Overrides Sub WhenConnDropped(ByRef rec As IHP)
      Return
   End Sub

End Class
