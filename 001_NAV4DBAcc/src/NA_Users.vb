' Holds user records identified by school number and initials, loads them from the Users table
' through the base class's Load_col, and builds the statement that deletes a school's users that
' are no longer listed. Lookups search the records already loaded first, and can fall back to
' school 999. Find_Rec_Anywhere widens the search in a fixed order: the given school in memory,
' any school in memory, then database queries for the school, school 999 and all schools. Rows
' found by those queries are appended to this collection, so later in-memory lookups find them.
' Option Compare Text makes plain "=" string comparisons in this file case-insensitive.
Option Compare Text

Imports System.Text

<System.Runtime.InteropServices.ComVisible(False)>
Public Class NA_Users
  Inherits GenericDBTable(Of NA_User)

  Private lclClsName As String
  Private lclTableName As String
  Private lclObjType As String
  Private lclDfltSortOrder As String
  Private lclNeedKey As Boolean
  Private lclMirror As Boolean
  Private lclIgnoreInvalidRecs As Boolean

  ''' <summary>
  ''' Fills the caller's variables by reference. Mirror is never assigned here, so it keeps its
  ''' incoming value.
  ''' </summary>
  Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, ByRef DfltSortOrder As String,
                            ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
    ClsName = "Users"
    TableName = "Users"
    ObjType = "User"
    DfltSortOrder = "School_No, Initials, DateAdded"
    NeedKey = False
    IgnoreInvalidRecs = False
  End Sub

  Public Sub New()
    ' Passes the instance's own fields so the constructor populates them, including the table name
    ' used by BuildDeleteStatement.
    InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
  End Sub

  ''' <summary>
  ''' Both overloads return -1 and assign no numeric key, in line with NeedKey being False.
  ''' </summary>
  Public Overrides Function AssureKeyIsSet(ByRef rec As NA_User) As Integer
    Return -1
  End Function

  Public Overrides Function AssureKeyIsSet(ByRef rec As NA_User, nextKy As Integer) As Integer
    Return -1
  End Function

  ''' <summary>
  ''' An empty collection yields an empty string whatever Ky is. With items AB and CD at school 5,
  ''' the result is "Delete From Users Where School_No = 5 And Initials Not In(" followed by each
  ''' initial passed through Prep_Fld and a closing ")". Only item 0's school is used, so every item
  ''' is assumed to belong to it.
  ''' </summary>
  Public Overrides Function BuildDeleteStatement(Ky As Integer) As String
    Dim stmt As New StringBuilder
    If Count() = 0 Then
      If Ky > 0 Then
      End If
    Else
      stmt.Append("Delete From " & lclTableName)
      stmt.Append(" Where School_No = " & Item(0).School_No.ToString)
      stmt.Append(" And Initials Not In(")
      For cnt As Integer = 0 To Count() - 1
        If cnt > 0 Then stmt.Append(", ")
        stmt.Append(GenDB.Prep_Fld(Item(cnt).Initials))
      Next
      stmt.Append(")")
    End If
    Return stmt.ToString
  End Function
  Public Overloads Function Count() As Integer
    Return MyBase.Count
  End Function
  ''' <summary>
  ''' Users have no sub-tables, so both sub-table hooks do nothing.
  ''' </summary>
  Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Short, ByRef rec As NA_User)
  End Sub

  Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Short, ByRef rec As NA_User)
  End Sub


  Public Function Find_Rec(schlNo As Integer, Inits As String) As NA_User
    Return Find_Rec(schlNo, Inits, False)
  End Function

  'Returns the requested Initials
  Public Function Find_Rec(schlNo As Integer, Inits As String, try999 As Boolean) As NA_User
    Dim anySch As Boolean
    Dim i As Integer
    ' A school number below 1 matches records from any school.
    anySch = (schlNo < 1)
    For i = 0 To Count() - 1
      If anySch OrElse schlNo = Item(i).School_No Then
        If String.Compare(Inits, Item(i).Initials, StringComparison.InvariantCultureIgnoreCase) = 0 Then
          Return Item(i)
        End If
      End If
    Next
    ' The fallback runs only for a specific school other than 999. The recursive call passes
    ' False, so it happens at most once.
    If Not anySch AndAlso schlNo <> 999 AndAlso try999 Then
      Return Find_Rec(999, Inits, False)
    End If
    ' A miss returns an empty user rather than Nothing, so callers detect a miss by comparing
    ' Initials.
    Return New NA_User
  End Function

  Public Function Find_Rec(schls As String, Inits As String) As NA_User
    Return Find_Rec(schls, Inits, False)
  End Function

  'Returns the requested Initials
  Public Function Find_Rec(schls As String, Inits As String, try999 As Boolean) As NA_User
    Dim i As Integer
    Dim schlNos() As String = Nothing
    Dim chkSchl As Boolean

    ' A blank or whitespace-only list disables school filtering and returns the first initials
    ' match.
    chkSchl = (schls.Trim.Length > 0)
    ' "5, 12" becomes {"5","12"}, and each entry is compared as text to School_No, so "05" does
    ' not match 5.
    If chkSchl Then schlNos = schls.Replace(" ", "").Split(","c)
    For i = 0 To Count() - 1
      If String.Compare(Inits, Item(i).Initials, StringComparison.InvariantCultureIgnoreCase) = 0 Then
        If chkSchl Then
          For scCtr As Integer = 0 To schlNos.GetUpperBound(0)
            If schlNos(scCtr) = Item(i).School_No.ToString Then
              Return Item(i)
            End If
          Next
        Else
          Return Item(i)
        End If
      End If
    Next
    ' The 999 fallback applies only when a school list was given.
    If chkSchl AndAlso try999 Then
      Return Find_Rec(999, Inits, False)
    End If
    Return New NA_User
  End Function

  'May return dummy (or "[Inits, School]" user if not found
  '   and returns an entry in Users for valid SchlNo pointing to 999 and Inits
  Public Function Find_Rec_Anywhere(schlNo As Short, Inits As String) As NA_User
    ' Static locals persist across calls on this instance. usArry is a scratch collection for
    ' queries, and rqd records "school-initials" keys whose query found nothing, so the same query
    ' is not repeated.
    Static usArry As NA_Users = Nothing
    Static rqd As List(Of String) = Nothing
    Dim rec As NA_User
    Dim Msg As String

    Inits = Inits.Trim
      If Inits.Length = 0 Then 'Need to return dummy rec for no initials
        Return New NA_User(schlNo, Inits, "[No initials]")
      End If
      ' SYS is looked up only under school 999.
      If Inits.ToUpper = "SYS" Then schlNo = 999
      ' -1 continues as an all-schools search, while 0 or 1000 returns a placeholder such as "[AB,
      ' 0]" with no search.
      If schlNo < 1 OrElse schlNo > 999 Then
        If schlNo <> -1 Then
          Return New NA_User(schlNo, Inits, "[" & Inits & ", " & schlNo.ToString & "]")
        End If
      End If
      rec = Find_Rec(schlNo, Inits)
      If String.Compare(Inits, rec.Initials, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return rec
      'look for anyschl rec
      rec = Find_Rec(-1, Inits)
      If String.Compare(Inits, rec.Initials, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return rec
      If usArry Is Nothing Then
        usArry = New NA_Users
        rqd = New List(Of String)
      End If
      Msg = schlNo.ToString & "-" & Inits
      If rqd.Contains(Msg) Then
        Return New NA_User(schlNo, Inits, "[" & Inits & ", " & schlNo.ToString & "]")
      End If
      usArry.Clear()
      ' Get_Users clears usArry before loading. Found rows are appended here so the next Find_Rec
      ' finds them in memory.
      If usArry.Get_Users(schlNo, Inits) <> 0 Then
        AddRange(usArry)
        Return usArry(0)
      End If
      rqd.Add(Msg)
      ' School 999 has just been queried, so the 999 step is skipped.
      If schlNo = 999 Then Return New NA_User(schlNo, Inits, "[" & Inits & ", " & schlNo.ToString & "]")

      Msg = "999-" & Inits
      If rqd.Contains(Msg) Then
        Return New NA_User(schlNo, Inits, "[" & Inits & ", " & schlNo.ToString & "]")
      End If
      If usArry.Get_Users(CShort(999), Inits) <> 0 Then
        AddRange(usArry)
        Return usArry(0)
      End If
      rqd.Add(Msg)

      ' The key "0-AB" marks the all-schools query. Get_Users turns -1 into School_No Between 1
      ' And 999.
      Msg = "0-" & Inits
      If rqd.Contains(Msg) Then
        Return New NA_User(schlNo, Inits, "[" & Inits & ", " & schlNo.ToString & "]")
      End If
      If usArry.Get_Users(CShort(-1), Inits) <> 0 Then
        AddRange(usArry)
        Return usArry(0)
      End If
      rqd.Add(Msg)

      'Note: following is probably not needed - either the above has a dummy user in it - or not
      Return New NA_User(schlNo, Inits, "[" & Inits & ", " & schlNo.ToString & "]")
  End Function

  Public Function Get_Users(SchlNo As Short) As Integer
    Return Get_Users(SchlNo.ToString, "")
  End Function

  Public Function Get_Users(Schls As String) As Integer
    Return Get_Users(Schls, "")
  End Function

  Public Function Get_Users(SchlNo As Short, Inits As String) As Integer
    Return Get_Users(SchlNo.ToString, Inits)
  End Function

  Public Function Get_Users(Schls As String, Inits As String) As Integer
    Dim fltr As String
    Clear()
    ' A blank list or "-1" selects every school from 1 to 999.
    If Schls.Trim.Length = 0 OrElse Schls = "-1" Then
      fltr = "School_No Between 1 And 999"
    Else
      Dim schlList As New List(Of String)
      ' Non-numeric parts are dropped, so "5, x, 12" gives IN(5, 12). If no part parses, -1 is
      ' used so the IN list is never empty.
      For Each schlPart As String In Schls.Split(","c)
        Dim schlVal As Integer
        If Integer.TryParse(schlPart.Trim, schlVal) Then schlList.Add(schlVal.ToString)
      Next
      If schlList.Count = 0 Then schlList.Add("-1")
      fltr = "School_No IN(" & String.Join(", ", schlList) & ")"
    End If
    If Inits.Trim.Length > 0 Then fltr &= " AND Initials = " & GenDB.Prep_Fld(Inits.Trim)
    ' Returns Load_col's result, which Find_Rec_Anywhere treats as "found" when it is nonzero.
    Return Load_col(fltr)
  End Function

  Public Overrides Function RecordIsValid(ByRef rec As NA_User) As Boolean
    ' A record is valid only with a positive school number and non-empty initials.
    Return rec.School_No > 0 AndAlso rec.Initials.Length > 0
  End Function

  Public Overrides Sub WhenConnDropped(ByRef rec As NA_User)
  End Sub
End Class
