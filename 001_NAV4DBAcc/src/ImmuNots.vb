Imports NAV4_CompConst, NAV4_KVPs, System.Configuration
Imports NAV4_ContAdd, System.Data, System.Data.SqlClient
Imports Infralution.Localization.Wpf, System.Text
Imports System.Windows, System.Windows.Input
Imports System.Threading.Thread, System.Threading, System.Windows.Media
Imports NAV4_Structs, NAV4_MSAccessAcc, System.Runtime.InteropServices

''' <summary>
''' Notices for a student. Notice_No counts up separately for each student.
''' </summary>
<ComVisible(False)> Public Class ImmuNots
  Inherits GenericDBTableWithDeletes(Of ImmuNotc)

#Region "Non-Standard Column Variables"

  Private rethrow As Boolean
  Private lclClsName As String
  Private lclTableName As String
  Private lclObjType As String
  Private lclDfltSortOrder As String
  Private lclNeedKey As Boolean
  Private lclMirror As Boolean
  Private lclIgnoreInvalidRecs As Boolean

#End Region

#Region "Class Initialization"

  Sub New()

    InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, _
                  lclIgnoreInvalidRecs)

  End Sub

  Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, _
                                     ByRef ObjType As String, ByRef DfltSortOrder As String, _
                                     ByRef NeedKey As Boolean, ByRef Mirror As Boolean, _
                                     ByRef IgnoreInvalidRecs As Boolean)

    ClsName = "ImmuNots"
    TableName = "ImmunNotice"
    ObjType = "ImmuNotc"
    DfltSortOrder = "Student_Key, Notice_No"
    NeedKey = True
    IgnoreInvalidRecs = False

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' A number is assigned only when Notice_No &lt; 1. Returns 0 when the record already has one.
  ''' </summary>
  Public Overrides Function AssureKeyIsSet(ByRef rec As ImmuNotc) As Integer

    Dim keyValue As Integer = Nothing

    If rec.Notice_No < 1 Then
      keyValue = Me.Get_Next_Key()
      rec.Notice_No = keyValue
    End If
    Return keyValue

  End Function

  Public Overrides Function AssureKeyIsSet(ByRef rec As ImmuNotc, nextKy As Integer) As Integer

    Dim keyValue As Integer = Nothing

    If rec.Notice_No < 1 Then
      ' A nextKy of 0 falls back to querying the table.
      If nextKy = 0 Then
        keyValue = AssureKeyIsSet(rec)
      Else
        rec.Notice_No = nextKy
        keyValue = nextKy
      End If
    End If
    Return keyValue

  End Function

  ''' <summary>
  ''' With an empty collection, Ky &gt; 0 deletes all of the student's notices and Ky &lt;= 0
  ''' returns an empty string. Otherwise it deletes Me(0)'s student's notices whose numbers are
  ''' not in the collection.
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

      delsql.Append(" And Notice_No Not IN(")
      For i = 0 To Count() - 1
        If i > 0 Then delsql.Append(", ")
        delsql.Append(GenDB.Prep_Fld(Me(i).Notice_No))
      Next

      delsql.Append(")")

    End If

    Return delsql.ToString

  End Function

  Public Function Count() As Integer

    Return MyBase.Count

  End Function

  ''' <summary>
  ''' notc_no is passed as 0, so every notice for the student is deleted.
  ''' </summary>
  Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, _
                                 ByVal key2 As String, ByVal key3 As Integer)

    'First interface signature...
    DB_Delete(dbtyp, key1, 0, key3)

  End Sub

  ''' <summary>
  ''' key2 is passed on as the notice number; a value of 0 or less deletes every notice for the
  ''' student.
  ''' </summary>
  Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, _
                                 ByVal key2 As Integer, ByVal key3 As String)

    'Second interface signature...
    DB_Delete(dbtyp, key1, key2, 0)

  End Sub

  Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal key1 As Integer, _
                                 ByVal key2 As String, ByVal key3 As String)

    'Third interface signature...
    DB_Delete(dbtyp, key1, key2, 0)

  End Sub

  Public Overrides Sub DB_Delete(ByVal dbtyp As Short, ByVal ky As Integer, _
                                 ByVal notc_no As Integer, ByVal key3 As Integer)

    Dim DB_Cmd As String

    Try
      DB_Cmd = "DELETE FROM " & lclTableName
      DB_Cmd &= " WHERE Student_Key = " & ky.ToString()
      ' Str puts a leading space before a positive number. The text still parses as SQL.
      If notc_no > 0 Then DB_Cmd &= " And Notice_No =" & Str(notc_no)

      DB_Delete_Sub(dbtyp, DB_Cmd, ky, notc_no, key3)

    Catch ex As Exception
      rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
                (Error_Handler.ErrActions.DbError, 235098, _
                 "Error deleting records from database.", ex, _
                 "No remedy is available.", lclClsName & ":DB_Delete")
      If rethrow Then Throw
    End Try

  End Sub

  Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As ImmuNotc)

    'Add any DB code here to allow the adding of records to related tables.
    'NOTE: Since we're adding the related records via [Self].DB_AddRec, each record will _
    '  be added to collection with an updated number in the key field (if key is a number). _
    '  Unfortunately, DB_AddRec terminates when called recursively (i.e., when called _
    '  from within itself); thus, key number is still not right in the collection record. _
    '  If record has numeric key, after DB_AddRec call, we must get the newly-assigned key _
    '  and update the record in the collection, too.

  End Sub

  Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As ImmuNotc)

    'Add any DB code here to allow the update of records to related tables.

  End Sub

  ''' <summary>
  ''' An empty collection returns 1 without a query. Otherwise the first record's student is used.
  ''' </summary>
  Public Function Get_Next_Key() As Short
    If Me.Count() > 0 Then
      Return Get_Next_Key(Me(0).Student_Key)
    Else
      Return 1
    End If
  End Function

  ''' <summary>
  ''' MAX over no rows is NULL, so the result stays 1. Example: a highest Notice_No of 4 gives 5.
  ''' </summary>
  Public Function Get_Next_Key(ByVal studKy As Integer) As Short

    Get_Next_Key = 1
    Dim sql As String
    Dim dr As SqlDataReader = Nothing

    Try
      sql = "SELECT max(Notice_No) AS MaxNo"
      sql &= " FROM " & lclTableName & " (Nolock)"
      sql &= " Where Student_Key = " & studKy.ToString()
      dr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, sql)
      If dr.HasRows AndAlso dr.Read() Then
        If Not IsDBNull(GenDB.CatchNullS(dr, 0)) Then
          Get_Next_Key = GenDB.CatchNullS(dr, 0) + 1
        End If
      End If

    Catch ex As Exception
      Get_Next_Key = 1
      rethrow = StartDB.DB_Access.Error_Hndlr.HandleError _
              (Error_Handler.ErrActions.DbError, 235099, _
               "Error determining next Immunization Notice key.", ex, _
               "No remedy is available.", lclClsName & ":Get_Next_Key")
      If rethrow Then Throw
    Finally
      StartDB.DB_Access.CloseDataReader(dr)
    End Try

  End Function

  Public Overloads Function Get_Notices(ByVal ky As Integer) As Integer

    Return Get_Notices(ky, -1)

  End Function

  Public Overloads Function Get_Notices _
                     (ByVal ky As Integer, ByVal dbtyp As Short) As Integer

    Dim where_Cmd As String

    Clear()
    If dbtyp = -1 Then dbtyp = StartDB.NA_Globals.DBType

    If ky <= 0 Then
      where_Cmd = ""
    Else
      where_Cmd = "Student_Key = " & ky.ToString
      ' Newest notice comes first.
      where_Cmd &= " Order By Notice_Date Desc"
    End If

    Get_Notices = Me.Load_col(where_Cmd, dbtyp)

  End Function

  Public Overrides Function RecordIsValid(ByRef rec As ImmuNotc) As Boolean

    ' A notice needs an assigned number and a nonblank immunization list.
    Return rec.Notice_No > 0 And rec.Immunizations.Trim.Length > 0

  End Function

  Public Overrides Sub WhenConnDropped(ByRef rec As ImmuNotc)

    'If this table is populated as a # table, destroy here if there is no live connection.

  End Sub

#End Region

End Class
