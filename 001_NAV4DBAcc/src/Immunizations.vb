Imports NAV4_CompConst, System.Data.SqlClient, NAV4_KVPs, NAV4_Structs
Imports NAV4_ContAdd, System.ComponentModel
Imports System.Data, Infralution.Localization.Wpf
Imports System.Windows, System.Text
Imports System.Windows.Input, System.Windows.Media
Imports System.Xml, System.IO
Imports System.Security.AccessControl, System.Security.Principal
Imports System.Runtime.InteropServices

''' <summary>
''' Holds immunization rows for one student. The key is Student_Key, Immuniz_Code and
''' Treatment_No, all supplied by the caller, so no key is ever generated here.
''' </summary>
<ComVisible(False)> Public Class Immunizations
  Inherits GenericDBTableWithDeletes(Of Immunization)
  Public Const TblName As String = "IMMUNZ"   'the flag Student.Modified knows this table by

#Region "Non-Standard Column Variables"

  Private rethrow As Boolean
  Private lclClsName As String
  Private lclTableName As String
  Private lclObjType As String
  Private lclDfltSortOrder As String
  Private lclNeedKey As Boolean
  Private lclMirror As Boolean
  Private lclIgnoreInvalidRecs As Boolean

  Private lclFetchTime As Date
  ''' <summary>
  ''' Shared by all instances and loaded only once, from State_Immunizations in
  ''' Presentation_Order. A code's position in this list is its sort rank in Sort.
  ''' </summary>
  Private Shared SortCol As List(Of Short)

#End Region

#Region "Class Initialization"

  Sub New()

    ' InitLocalVars fills these fields ByRef. lclMirror is not assigned there and stays False.
    InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, _
                  lclIgnoreInvalidRecs)
    Initialize_SortCol()

    lclFetchTime = Now

  End Sub

  Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, _
                                     ByRef ObjType As String, ByRef DfltSortOrder As String, _
                                     ByRef NeedKey As Boolean, ByRef Mirror As Boolean, _
                                     ByRef IgnoreInvalidRecs As Boolean)

    ClsName = "Immunizations"
    TableName = "Immunizations"
    ObjType = "Immunization"
    DfltSortOrder = "Student_Key, Immuniz_Code, Treatment_No"
    NeedKey = False
    IgnoreInvalidRecs = True

  End Sub

#End Region

#Region "Non-Standard Column Property Attributes"

  Public Property FetchTime As Date
    Get
      Return lclFetchTime
    End Get
    Set(value As Date)
      If IsDBNull(value) Then
        lclFetchTime = Now
      Else
        lclFetchTime = value
      End If
    End Set
  End Property

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Returns -1 because the composite key comes from the record itself and there is no numeric
  ''' key to assign.
  ''' </summary>
  Public Overrides Function AssureKeyIsSet(ByRef rec As Immunization) As Integer
    Return -1

  End Function

  Public Overrides Function AssureKeyIsSet(ByRef rec As Immunization, nextKy As Integer) As Integer
    Return -1

  End Function

  ''' <summary>
  ''' With an empty collection, Ky &gt; 0 deletes every row for that student, and Ky &lt;= 0
  ''' returns an empty string. Otherwise it deletes the rows of Me(0)'s student whose code and
  ''' treatment pair is not in the collection, so every record must share Me(0).Student_Key.
  ''' </summary>
  Public Overrides Function BuildDeleteStatement(ByVal Ky As Integer) As String
    Dim delsql As New StringBuilder
    Dim i As Integer

    If Count() = 0 Then
      If Ky > 0 Then
        delsql.Append("Delete From " & lclTableName)
        delsql.Append(" Where Student_Key = " & Ky.ToString)
      End If
    Else
      delsql.Append("Delete From " & lclTableName)
      delsql.Append(" Where Student_Key = " & Me(0).Student_Key.ToString)

      delsql.Append(" And Not (")
      For i = 0 To Count() - 1
        If i > 0 Then delsql.Append(" OR ")
        delsql.Append("(Immuniz_Code = " & GenDB.Prep_Fld(Me(i).Immuniz_Code))
        delsql.Append(" And Treatment_No = " & GenDB.Prep_Fld(Me(i).Treatment_No) & ")")
      Next
      delsql.Append(")")

    End If

    Return delsql.ToString

  End Function

  ''' <summary>
  ''' An out-of-range index returns a new blank record instead of throwing.
  ''' </summary>
  Public Function Copy(index As Integer) As Immunization
    If index >= 0 And index < Count() Then
      Return Copy(Me(index))
    Else
      Return New Immunization
    End If
  End Function

  ''' <summary>
  ''' Copies field by field, so a field added to Immunization must also be added here.
  ''' </summary>
  Public Shared Function Copy(ByRef imm As Immunization) As Immunization
    Dim newImm As New Immunization
    newImm.Student_Key = imm.Student_Key
    newImm.Immuniz_Code = imm.Immuniz_Code
    newImm.Treatment_No = imm.Treatment_No
    newImm.Exemption = imm.Exemption
    newImm.Immunized_On = imm.Immunized_On
    newImm.Deferral_Date = imm.Deferral_Date
    newImm.Exemption_Date = imm.Exemption_Date
    newImm.Imm_Result = imm.Imm_Result

    Return newImm

  End Function

  Public Function Count() As Integer
    Return MyBase.Count
  End Function

  ''' <summary>
  ''' Counts every row with the code, whatever its dates.
  ''' </summary>
  Public Function Count(ByVal immcod As Short) As Integer
    Dim i As Integer
    Dim icnt As Integer = 0

    For i = 0 To MyBase.Count - 1
      If Me(i).Immuniz_Code = immcod Then
        icnt += 1
      End If
    Next

    Return icnt

  End Function

  ''' <summary>
  ''' Returns 1 only when an exemption blocks the add; every other path leaves the value at 0.
  ''' </summary>
  Public Function DB_AddNext(ByRef StudKey As Integer, ByRef immCode As Short, _
                             ByRef immDate As Date) As Integer
    'NOTE: If an Immunization record already exists for a specified Student and Immunization, _
    '  we assume that is to be treated as the most recent treatment.  If there happens to be _
    '  an earlier treatment record still remaining with a Treatment_No of 0, we remove that _
    '  record from the database and our collection, since it conflicts with our earlier (i.e., _
    '  newer) record of that treatment type.

    Dim nx As Integer = Nothing
    Dim lc As Integer
    Dim delIdx As Integer = Nothing
    Dim wasDeleted As Boolean = False

    DB_AddNext = False
    Try
      ' Get_Immuns clears and reloads the collection with only this student's rows for immCode,
      ' so its earlier contents are replaced. nx starts from the value Get_Immuns returns and is
      ' raised below to the largest Treatment_No.
      nx = Get_Immuns(StudKey, immCode) 'most recent existing treatment number
      'Now we examine the collection for any existing treatments of this type which : _
      ' have a nonblank exemption (in which case we mustn't add the record) or : _
      ' have 0 treatment rec (in which case we must delete it to make room for the record : _
      ' we're about to add).  We also firgure out the next number after any existing original. 
      For lc = 0 To Count() - 1
        With Me(lc)
          ' Any row with a nonblank exemption stops the add before anything is deleted.
          If .Exemption.Trim.Length > 0 Then
            DB_AddNext = 1
            Exit Function
          ' If several rows have Treatment_No 0, only the last one's index is kept.
          ElseIf .Treatment_No = 0 Then
            wasDeleted = True
            delIdx = lc
          Else
            If nx < .Treatment_No Then nx = .Treatment_No
          End If
        End With
      Next lc
      ' Example: existing treatments 1 and 2, and Get_Immuns returned no more than 2, give a new
      ' Treatment_No of 3.
      nx += 1 'one larger than the largest existing original record number
      Dim Ky As Immunization
      ' Ky reuses the object of the row being removed, so its exemption, deferral and exemption
      ' dates and result carry over to the new treatment.
      If wasDeleted Then
        'Set our Ky value to that of rec we're about to delete...
        Ky = Me(delIdx)
        'Remove the 0-original record from the application view and DB.
        DB_Delete(StartDB.NA_Globals.DBType, StudKey, immCode, 0)
        ' Removed from the collection as well, so the collection matches the table before
        ' DB_AddRec.
        RemoveAt(delIdx)
      Else
        'Set our Ky value to designate a brand new record with no specific key requirements.  
        '  With no value set for the Noncollection variables, class uses generic unassigned defaults.
        Ky = New Immunization
      End If
      'Now we fill any missing information for our new record.
      With Ky
        .Student_Key = StudKey
        .Immuniz_Code = immCode
        ' Code 1004 always gets a result of "-" on a new treatment.
        If immCode = 1004 Then .Imm_Result = "-"
        .Treatment_No = nx
        .Immunized_On = immDate
      End With
      'Now, we add our new record to our collection and the database.
      DB_AddRec(Ky)

    Catch ex As Exception
      DB_AddNext = False
      ' HandleError decides whether the exception is rethrown. If it is not, the function
      ' returns 0.
      rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                (Error_Handler.ErrActions.DbError, 235096, _
                 "Error adding next immunization record.", ex, _
                 "No remedy is available." _
                 , lclClsName & ":DB_AddNext")
      If rethrow Then Throw
    End Try

  End Function

  ''' <summary>
  ''' key3 is replaced by 0, so no Treatment_No filter is applied.
  ''' </summary>
  Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, _
                                 ByVal key2 As Integer, ByVal key3 As String)
    'First interface signature...
    DB_Delete(dbtyp, key1, key2, -1)

  End Sub

  Public Overrides Sub DB_Delete _
                    (ByVal dbtyp As Short, ByVal key1 As Integer, ByVal key2 As String, _
                     ByVal key3 As Integer)
    'Second interface signature...
    DB_Delete(dbtyp, key1, 0, key3)

  End Sub

  ''' <summary>
  ''' Both string keys are replaced by 0, so every row for the student is deleted.
  ''' </summary>
  Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, _
                                 ByVal key2 As String, ByVal key3 As String)
    'Third interface signature...
    DB_Delete(dbtyp, key1, 0, 0)

  End Sub

  ''' <summary>
  ''' imm_cod &gt; 0 narrows the delete to one code, and num &gt;= 0 narrows it to one treatment
  ''' only when a code is given; num -1 deletes every treatment of the code. Otherwise every row
  ''' for the student is deleted.
  ''' </summary>
  Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal student_ky As Integer, _
                                 ByVal imm_cod As Integer, ByVal num As Integer)

    Dim DB_Cmd As String = ""

    Try
      DB_Cmd = "DELETE FROM " & lclTableName
      DB_Cmd &= " WHERE Student_Key = " & student_ky.ToString
      If imm_cod > 0 Then
        DB_Cmd &= " AND Immuniz_Code = " & GenDB.Prep_Fld(imm_cod)
        If num >= 0 Then
          DB_Cmd &= " AND Treatment_No = " & GenDB.Prep_Fld(num)
        End If
      End If

      DB_Delete_Sub(dbtyp, DB_Cmd, student_ky, imm_cod, num)

    Catch ex As Exception
      rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                (Error_Handler.ErrActions.DbError, 235094, _
                 "Error deleting records from database.", ex, _
                 "No remedy is available." _
                 , lclClsName & ":DB_Delete")
      If rethrow Then Throw
    End Try
  End Sub

  Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As Immunization)

    'Add any DB code here to allow the adding of records to related tables.

  End Sub

  Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As Immunization)

    'Add any DB code here to allow the update of records to related tables.

  End Sub

  ''' <summary>
  ''' Only rows with Immunized_On after 1/3/1900 match, so deferral-only or exemption-only rows
  ''' are never found. Returns the first match, or -1 if there is none.
  ''' </summary>
  Public Function Find_Index(ByVal imm_cod As Short, ByVal trtNo As Short) As Integer

    Dim i As Integer

    Find_Index = -1
    Try
      For i = 0 To Count() - 1
        With Me(i)
          If imm_cod = .Immuniz_Code AndAlso trtNo = .Treatment_No _
                                     AndAlso .Immunized_On > #1/3/1900# Then
            'We've got a valid Immunization record to process.
            Find_Index = i
            Exit For
          End If
        End With
      Next i

    Catch ex As Exception
      rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                (Error_Handler.ErrActions.DbError, 235138, _
                 "Error locating Student Immunization data in collection.", ex, _
                 "No remedy is available.", lclClsName & ":Find_Index")
      If rethrow Then Throw
    End Try
  End Function

  Public Function Find_Last_Treatment_Index(ByVal imm_cod As Short) As Integer

    Return Find_Last_Treatment_Index(imm_cod, #1/1/1900#)

  End Function

  ''' <summary>
  ''' An assess_dat before 1/3/1900 means no date limit. maxTrtNo holds the highest Treatment_No
  ''' so far and starts at 0, so treatment 0 rows never match. Example: treatment 1 in January and
  ''' treatment 2 in March, with assess_dat in February, give the index of treatment 1.
  ''' </summary>
  Public Function Find_Last_Treatment_Index(ByVal imm_cod As Short, _
                                            ByVal assess_dat As Date) As Integer
    'This function searches all immun recs of the appropriate immun code.
    'It finds the index of the valid rec with the largest Treatment_No.
    Dim i As Integer
    Dim idx As Integer = -1
    Dim maxTrtNo As Integer = 0
    Dim noDateLimit As Boolean = assess_dat < #1/3/1900#

    For i = 0 To Count() - 1
      With Me(i)
        If imm_cod = .Immuniz_Code AndAlso maxTrtNo < .Treatment_No _
                   AndAlso .Immunized_On > #1/3/1900# Then
          If noDateLimit OrElse (.Immunized_On <= assess_dat) Then
            maxTrtNo = .Treatment_No
            idx = i
          End If
        End If
      End With
    Next i

    Return idx

  End Function

  Public Function Get_Immuns(ByVal student_ky As Integer) As Integer

    Return Get_Immuns(student_ky, 0, 0, -1)

  End Function

  Public Function Get_Immuns(ByVal student_ky As Integer, _
                             ByVal imm_cod As Short) As Integer

    Return Get_Immuns(student_ky, imm_cod, 0, -1)

  End Function

  Public Function Get_Immuns(ByVal student_ky As Integer, _
                             ByVal imm_cod As Short, ByVal num As Short) As Integer

    Return Get_Immuns(student_ky, imm_cod, num, -1)

  End Function

  ''' <summary>
  ''' A dbtyp of -1 means the global database type.
  ''' </summary>
  Public Function Get_Immuns(ByVal student_ky As Integer, _
                             ByVal imm_cod As Short, ByVal num As Short, _
                             ByVal dbtyp As Short) As Integer

    Dim where_Cmd As String
    Dim db_Cmd As String

    Try
      ' Cleared first, so the collection holds only this query's rows.
      Clear()
      If dbtyp = -1 Then dbtyp = StartDB.NA_Globals.DBType

      where_Cmd = "Student_Key = " & student_ky.ToString
      If imm_cod > 0 Then
        where_Cmd &= " AND Immuniz_Code = " & imm_cod.ToString
        If num > 0 Then
          where_Cmd &= " AND Treatment_No = " & num.ToString
        End If
        ' With a code, only a filter and ORDER BY go to Load_col. Without one, a full SELECT is
        ' built so the order can use the joined Presentation_Order.
        where_Cmd &= " Order By"
      Else
        ' A left join keeps codes that are missing from State_Immunizations. Their
        ' Presentation_Order is NULL, which SQL Server sorts first.
        db_Cmd = "Select imm.* From Immunizations as imm (Nolock)" & _
                 " Left Join State_Immunizations as st (Nolock)" & _
                 " ON imm.Immuniz_Code = st.Immuniz_Code" & _
                 " Where " & where_Cmd
        where_Cmd = db_Cmd
        where_Cmd &= " Order By st.Presentation_Order,"
      End If
      where_Cmd &= " Treatment_No"

      FetchTime = Now
      Get_Immuns = Me.Load_col(where_Cmd, dbtyp)

    Catch ex As Exception
      rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                (Error_Handler.ErrActions.DbError, 235134, _
                 "Error reading records from database.", ex, _
                 "No remedy is available.", lclClsName & ":Get_Immuns")
      If rethrow Then Throw
      Get_Immuns = 0
    End Try

  End Function

  ''' <summary>
  ''' Returns 0 when no dated row with this code exists.
  ''' </summary>
  Public Function Get_Last_TreatmentNo(ByVal immCod As Integer) As Integer
    Dim i As Integer

    Get_Last_TreatmentNo = 0
    For i = 0 To Count() - 1
      If Me(i).Immuniz_Code = immCod AndAlso Me(i).Immunized_On > #1/3/1900# _
        AndAlso Get_Last_TreatmentNo < Me(i).Treatment_No Then
        Get_Last_TreatmentNo = Me(i).Treatment_No
      End If
    Next i

  End Function

  ''' <summary>
  ''' Filters by code only and checks no dates, unlike Find_Index.
  ''' </summary>
  Public Function Get_SubRecs(ByRef immcod As Short) As Immunizations
    Dim Subs As New Immunizations
    Dim i As Integer

    For i = 0 To MyBase.Count - 1
      If Me(i).Immuniz_Code = immcod Then
        Subs.Add(Me(i))
      End If
    Next
    Return Subs

  End Function

  ''' <summary>
  ''' Runs its query only while SortCol is Nothing. After a failed load, the empty or partial list
  ''' is kept and no reload is tried.
  ''' </summary>
  Private Sub Initialize_SortCol()

    Dim sql As String
    Dim dr As SqlDataReader = Nothing

    If SortCol Is Nothing Then
      SortCol = New List(Of Short)
      Try
        sql = "Select Immuniz_Code From State_Immunizations (Nolock)"
        sql &= " Order By Presentation_Order"

        dr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, sql)

        If dr.HasRows Then
          While dr.Read()
            SortCol.Add(GenDB.CatchNullS(dr, 0))
          End While
        End If

      Catch ex As Exception
        rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                  (Error_Handler.ErrActions.DbError, 235095, _
                   "Error loading immunization sort information.", ex, _
                   "No remedy is available.", lclClsName & ":Initialize_SortCol")
        If rethrow Then Throw
      Finally
        StartDB.DB_Access.CloseDataReader(dr)
      End Try

    End If

  End Sub

  ''' <summary>
  ''' A record needs a positive code and at least one date after 1/3/1900.
  ''' </summary>
  Public Overrides Function RecordIsValid(ByRef rec As Immunization) As Boolean
    'Records must have code plus at least one date.
    Return (rec.Deferral_Date > #1/3/1900# OrElse rec.Exemption_Date > #1/3/1900# OrElse _
            rec.Immunized_On > #1/3/1900#) AndAlso rec.Immuniz_Code > 0

  End Function

  ''' <summary>
  ''' A single row is not sorted. It is removed only when all three of its dates are before
  ''' 1/3/1900.
  ''' </summary>
  Public Sub Sort()

    Try
      Dim n As Integer = MyBase.Count
      If n = 0 Then Exit Sub
      If n = 1 Then
        If Me(0).Deferral_Date < #1/3/1900# AndAlso _
           Me(0).Exemption_Date < #1/3/1900# AndAlso _
           Me(0).Immunized_On < #1/3/1900# Then
          Clear()
        End If
        Exit Sub
      End If

      Dim strs(n - 1) As String
      Dim idx(n - 1) As Integer
      Dim ic As Short, i As Integer, icSort As Integer
      Dim s As String
      Dim newStuds As New List(Of Immunization)

      For i = 0 To n - 1
        ic = Me(i).Immuniz_Code
        ' A code missing from SortCol leaves icSort at SortCol.Count, so it sorts after every
        ' listed code.
        For icSort = 0 To SortCol.Count - 1
          If SortCol(icSort) = ic Then Exit For
        Next
        ' Zero padding makes string order match numeric order. Example: student 42, sort rank 5
        ' and treatment 2 give "000000042005002".
        s = (Me(i).Student_Key.ToString("000000000") & icSort.ToString("000") & _
             Me(i).Treatment_No.ToString("000"))
        strs(i) = s
      Next
      ' idx receives the original positions in sorted order, and is read that way below.
      SharedFns.Sort_strs(strs, idx)

      For i = 0 To n - 1
        With Me(idx(i))
          ' Rows with no date on or after 1/3/1900 are dropped here.
          If .Deferral_Date >= #1/3/1900# OrElse .Exemption_Date >= #1/3/1900# OrElse _
                                             .Immunized_On >= #1/3/1900# Then
            newStuds.Add(Me(idx(i)))
          End If
        End With
      Next

      ' The collection is rebuilt in the new order from the kept rows.
      Clear()
      For i = 0 To newStuds.Count - 1
        Add(newStuds.Item(i))
      Next

    Catch ex As Exception
      rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                (Error_Handler.ErrActions.DbError, 235097, _
                 "Error sorting immunization records.", ex, _
                 "No remedy is available.", lclClsName & ":Sort")
      If rethrow Then Throw
    End Try

  End Sub

  Public Function Uniq_Codes() As System.Collections.ObjectModel.Collection(Of Short)

    ' Sort reorders the collection and drops dateless rows, so codes come out in presentation
    ' order.
    Sort()
    Dim codes As New System.Collections.ObjectModel.Collection(Of Short)
    Dim i As Integer
    Dim ic As Short

    For i = 0 To MyBase.Count - 1
      ic = Me(i).Immuniz_Code
      If Not codes.Contains(ic) Then codes.Add(ic)
    Next
    Return codes

  End Function
  Public Overrides Sub WhenConnDropped(ByRef rec As Immunization)

    'If this table is populated as a # table, destroy here if there is no live connection.

  End Sub

#End Region

End Class
