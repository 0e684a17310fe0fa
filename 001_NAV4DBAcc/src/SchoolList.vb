' Keeps a list of school numbers for one Lists-table section, plus a parallel list of display
' names. A negative entry marks a school stored with key value 'N', and a positive entry marks a
' school in use. Fetch and GetAllSystemSchoolsWithNames fill both lists from the database, and
' Merge adds numbers without repeating a school in either sign. The ListofAll and ListofActive
' properties build comma- or line-delimited strings from the lists on first read and cache them.
' Fetch or a setter must clear those caches before the strings reflect later changes. The SQLStmt
' properties turn the active list into WHERE fragments, and DB_Add and DB_Delete write this
' section's rows.
Option Compare Text
Option Explicit On
Option Infer On
Option Strict On

<System.Runtime.InteropServices.ComVisible(False)> Public Class SchoolList
  Inherits List(Of Int32)

#Region "Local Control Variables"
  Private lcl_DfltSchool_No As Int16 = 0  'default school number
  ''' <summary>
  ''' Written to Section_Name with a leading '&gt;' by DB_Add, DB_Delete and Fetch; when it is
  ''' blank, Fetch reads no Lists rows.
  ''' </summary>
  Private lcl_SQLID As String = "" 'Unique ID; tells what to use for the 'Section_Name' column in Lists table
  Private lcl_ListofActiveSchools As String = "" 'comma-delimited string; holds selected [active] school list
  Private lcl_ListofActiveSchoolsWithNames As String = "" 'comma-delimited string; holds selected [active] school list
  Private lcl_ListofAllSchools As String = "" 'comma-delimited string, holds shared and non-shared schools
  Private lcl_ListofAllSchoolsWithNames As String = "" 'comma-delimited string, holds shared and non-shared schools
  Private lcl_ListofAllSystemSchools As String = "" 'comma-delimited string, holds all the schools defined in the system
  Private lcl_ListofAllSystemSchoolsWithNames As String = "" 'comma-delimited string, holds all the schools defined in the system
  ''' <summary>
  ''' Must stay index-aligned with the integer entries, because the WithNames properties read the
  ''' name at the same position as each number.
  ''' </summary>
  Private lclSchoolNames As List(Of String) = New List(Of String) 'holds school names in a list
#End Region

#Region "Default School Number (integer)"
  Public Property DfltSchool_No() As Int16
    Get
      Return lcl_DfltSchool_No
    End Get
    Set(ByVal value As Int16)
      lcl_DfltSchool_No = value
    End Set
  End Property
#End Region

#Region "User is Admin (Boolean)"
  Public ReadOnly Property IsAdmin() As Boolean
    Get
      ' Compares two cached strings, so this is true only when the list holds every system school
      ' in the same order as the system list, which is School_Name order.
      Return ListofAllSchools = ListofAllSystemSchools
    End Get
  End Property
#End Region


#Region "List of [seledted] School Numbers (comma-delimited string)"
  Public Property ListofActiveSchools() As String
    Get
      ' Returns the cached string once built; only Fetch or the setter empties it.
      If lcl_ListofActiveSchools.Length > 0 Then Return lcl_ListofActiveSchools

      If Me.Count <> 0 Then
        ' A single entry is used even when negative, with its sign dropped. With several entries
        ' only positive ones are listed, so {5, -7, 12} gives "5, 12".
        If Me.Count = 1 Then
          lcl_ListofActiveSchools = Math.Abs(Me.Item(0)).ToString
        Else
          For Q As Integer = 0 To Me.Count - 1
            If Me.Item(Q) > 0 Then
              If lcl_ListofActiveSchools.Length > 0 Then lcl_ListofActiveSchools &= ", "
              lcl_ListofActiveSchools &= Me.Item(Q).ToString
            End If
          Next
        End If
      End If

      If lcl_ListofActiveSchools.Length > 0 Then Return lcl_ListofActiveSchools
      ' Fallback when no positive entry was found: a default in 1 to 999 wins, otherwise the first
      ' entry without its sign. For {-7, -9}, default 3 gives "3" and default 0 gives "7".
      If lcl_DfltSchool_No > 0 And lcl_DfltSchool_No < 1000 Then
        lcl_ListofActiveSchools = lcl_DfltSchool_No.ToString
      ElseIf Me.Count > 0 Then
        lcl_ListofActiveSchools = Math.Abs(Me.Item(0)).ToString
      End If
      Return lcl_ListofActiveSchools
    End Get
    Set(ByVal value As String)
      ' The assigned value is discarded and the cache is emptied, so the next read rebuilds it
      ' from the list; the other list setters behave the same way.
      value = ""
      lcl_ListofActiveSchools = value
    End Set
  End Property
  Public Property ListofActiveSchoolsWithNames() As String
    Get
      If lcl_ListofActiveSchoolsWithNames.Length > 0 Then Return lcl_ListofActiveSchoolsWithNames

      If Me.Count <> 0 Then
        If Me.Count = 1 Then
          ' Names are taken from lclSchoolNames at the same index as the number and joined with
          ' line breaks instead of commas.
          lcl_ListofActiveSchoolsWithNames = lclSchoolNames(0)
        Else
          For Q As Integer = 0 To Me.Count - 1
            If Me.Item(Q) > 0 Then
              If lcl_ListofActiveSchoolsWithNames.Length > 0 Then lcl_ListofActiveSchoolsWithNames &= StartDB.CRLF
              lcl_ListofActiveSchoolsWithNames &= lclSchoolNames(Q)
            End If
          Next
        End If
      End If

      If lcl_ListofActiveSchoolsWithNames.Length > 0 Then Return lcl_ListofActiveSchoolsWithNames
      If lcl_DfltSchool_No > 0 And lcl_DfltSchool_No < 1000 Then
        ' With no name available, the default school appears as its number followed by " - ".
        lcl_ListofActiveSchoolsWithNames = lcl_DfltSchool_No.ToString & " - "
      ElseIf Me.Count > 0 Then
        lcl_ListofActiveSchoolsWithNames = lclSchoolNames(0)
      End If
      Return lcl_ListofActiveSchoolsWithNames
    End Get
    Set(ByVal value As String)
      value = ""
      lcl_ListofActiveSchoolsWithNames = value
    End Set
  End Property
#End Region

#Region "List of all selected School Numbers (comma-delimited string)"
  Public Property ListofAllSchools() As String
    Get
      If lcl_ListofAllSchools.Length > 0 Then Return lcl_ListofAllSchools
      ' Lists every entry, hidden ones included, with the sign removed, so {5, -7} gives "5, 7".
      For Q As Integer = 0 To Me.Count - 1
        If lcl_ListofAllSchools.Length > 0 Then lcl_ListofAllSchools &= ", "
        If Me.Item(Q) > 0 Then
          lcl_ListofAllSchools &= Me.Item(Q).ToString
        Else
          lcl_ListofAllSchools &= (0 - Me.Item(Q)).ToString
        End If
      Next
      If lcl_ListofAllSchools.Length > 0 Then Return lcl_ListofAllSchools

      If lcl_DfltSchool_No > 0 And lcl_DfltSchool_No < 1000 Then
        lcl_ListofAllSchools = lcl_DfltSchool_No.ToString
      End If
      Return lcl_ListofAllSchools
    End Get
    Set(ByVal value As String)
      value = ""
      lcl_ListofAllSchools = value
    End Set
  End Property
  Public Property ListofAllSchoolsWithNames() As String
    Get
      If lcl_ListofAllSchoolsWithNames.Length > 0 Then Return lcl_ListofAllSchoolsWithNames

      For Q As Integer = 0 To Me.Count - 1
        If lcl_ListofAllSchoolsWithNames.Length > 0 Then lcl_ListofAllSchoolsWithNames &= StartDB.CRLF
        If Me.Item(Q) > 0 Then
          lcl_ListofAllSchoolsWithNames &= lclSchoolNames(Q)
        Else
          ' Hidden entries keep a leading minus before their name here.
          lcl_ListofAllSchoolsWithNames &= "-" & lclSchoolNames(Q)
        End If
      Next
      If lcl_ListofAllSchoolsWithNames.Length > 0 Then Return lcl_ListofAllSchoolsWithNames

      If lcl_DfltSchool_No > 0 And lcl_DfltSchool_No < 1000 Then
        lcl_ListofAllSchoolsWithNames = lcl_DfltSchool_No.ToString & " - "
      End If
      Return lcl_ListofAllSchoolsWithNames
    End Get
    Set(ByVal value As String)
      value = ""
      lcl_ListofAllSchoolsWithNames = value
    End Set
  End Property
#End Region

#Region "List of vailid schools defined in system"
  Public Property ListofAllSystemSchools() As String
    Get
      If lcl_ListofAllSystemSchools.Length > 0 Then Return lcl_ListofAllSystemSchools

      Dim sNums As New List(Of Int32)
      Dim sNames As New List(Of String)
      ' Called for its side effect of rebuilding lcl_ListofAllSystemSchools, which is returned
      ' when any school was read; the local lists are then dropped.
      GetAllSystemSchoolsWithNames(sNums, sNames)
      If sNums.Count > 0 Then Return lcl_ListofAllSystemSchools

      If lcl_DfltSchool_No > 0 And lcl_DfltSchool_No < 1000 Then
        lcl_ListofAllSystemSchools = lcl_DfltSchool_No.ToString
      End If
      Return lcl_ListofAllSystemSchools
    End Get
    Set(ByVal value As String)
      value = ""
      lcl_ListofAllSystemSchools = value
    End Set
  End Property
  Public Property ListofAllSystemSchoolsWithNames() As String
    Get
      If lcl_ListofAllSystemSchoolsWithNames.Length > 0 Then Return lcl_ListofAllSystemSchoolsWithNames

      Dim sNums As New List(Of Int32)
      ' Unlike the plain variant, this replaces the instance's own numbers and names with every
      ' system school, so fetched hidden flags are lost.
      Me.Clear()
      lclSchoolNames = New List(Of String)
      GetAllSystemSchoolsWithNames(sNums, lclSchoolNames)
      Me.Merge(sNums)
      If sNums.Count > 0 Then Return lcl_ListofAllSystemSchoolsWithNames

      If lcl_DfltSchool_No > 0 And lcl_DfltSchool_No < 1000 Then
        lcl_ListofAllSystemSchoolsWithNames = lcl_DfltSchool_No.ToString & " - "
      End If
      Return lcl_ListofAllSystemSchoolsWithNames
    End Get
    Set(ByVal value As String)
      value = ""
      lcl_ListofAllSystemSchoolsWithNames = value
    End Set
  End Property
#End Region


#Region "SQL ID (string)"
  Public Property SQLID() As String
    Get
      Return lcl_SQLID
    End Get
    Set(ByVal value As String)
      lcl_SQLID = value
    End Set
  End Property
#End Region
#Region "Generate SQL statements"
  Default Public ReadOnly Property SQLStmt_Archived(prefix As String) As String
    Get
      Dim rtnStmt As String = ""

      ' A non-blank prefix gets a trailing dot, so "s" and "s." both produce "s.School_No".
      If prefix.Trim.Length > 0 AndAlso Not prefix.EndsWith(".") Then
        prefix &= "."
      End If

      If ListofActiveSchools.Length > 0 Then
        ' Archived rows have School_No 999 and are matched through Last_School_No. Active "5, 12"
        ' with prefix "s" gives s.School_No = 999 And s.Last_School_No IN(5, 12).
        rtnStmt = prefix & "School_No = 999 And " & prefix & "Last_School_No "
        If ListofActiveSchools.Contains(",") Then
          rtnStmt &= "IN(" & ListofActiveSchools & ")"
        Else
          rtnStmt &= "= " & ListofActiveSchools
        End If
      Else
        rtnStmt = prefix & "School_No = 999"
      End If

      Return rtnStmt
    End Get
  End Property
  Public ReadOnly Property SQLStmt_Schools(prefix As String) As String
    Get
      Dim rtnStmt As String = ""

      If prefix.Trim.Length > 0 AndAlso Not prefix.EndsWith(".") Then
        prefix &= "."
      End If

      ' WhichSchool picks the branch. "Archived" ignores the active list, and "Both" adds 999
      ' unless it is already present. With no active schools, "Current" excludes 999 and any other
      ' value takes 1 to 999.
      If StartDB.NA_Globals.WhichSchool = "Archived" Then
        rtnStmt = prefix & "School_No = 999"
      ElseIf ListofActiveSchools.Length > 0 Then
        If StartDB.NA_Globals.WhichSchool = "Both" AndAlso Not ListofActiveSchools.Contains("999") Then
          rtnStmt = prefix & "School_No IN(" & ListofActiveSchools & ", 999)"
        ElseIf lcl_ListofActiveSchools.Contains(",") Then
          rtnStmt = prefix & "School_No IN(" & ListofActiveSchools & ")"
        Else
          rtnStmt = prefix & "School_No = " & ListofActiveSchools
        End If
      Else
        If StartDB.NA_Globals.WhichSchool = "Current" Then
          rtnStmt = prefix & "School_No <> 999"
        Else
          rtnStmt = prefix & "School_No Between 1 And 999"
        End If
      End If

      Return rtnStmt
    End Get
  End Property
#End Region

#Region "Add record"
  Public Sub DB_Add(schl As Integer, itemNo As Integer, inuse As Boolean)
    'create SQL command
    Dim SQLcmd As String = "Insert Into Lists Values(" & schl.ToString
    ' Apostrophes in the ID are doubled for the SQL literal, and the item number is padded to two
    ' digits, so item 7 becomes 'ListItem_07'.
    SQLcmd &= ",  '>" & lcl_SQLID.Replace("'", "''") & "'"
    SQLcmd &= ", 'ListItem_" & itemNo.ToString("00") & "'"
    ' School 999 stores 'Current' rather than 'N' when not in use. Fetch reads only 'Y' and 'N'
    ' values, so it never loads such a row.
    If schl = 999 Then
      If inuse Then
        SQLcmd &= ", 'Y')"
      Else
        SQLcmd &= ", 'Current')"
      End If
    Else
      SQLcmd &= ", '" & If(inuse, "Y", "N") & "')"
    End If

    Dim RC As Integer = Nothing
    Dim RecCount As Long = 0
    Try
      StartDB.DB_Access.Run_SQL_Cmd(StartDB.NA_Globals.DBType, SQLcmd, RC, RecCount)
    Catch ex As Exception
      ' With RethrowAfterHandling, HandleError's result decides whether the exception is raised
      ' again to the caller.
      If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.RethrowAfterHandling, 235162, _
          "There was a problem adding to list of logins/schools (rc=" & RC.ToString & ")", _
          ex, "Please notify Nurse's Aide Support about this error.", _
          "SchoolList.DB_Add") Then Throw
    End Try

  End Sub
#End Region
#Region "Count method (sort of like List.Count"
  Public Function Count() As Integer
    ' Method form of the inherited count, used throughout this class as Me.Count.
    Return MyBase.Count
  End Function
#End Region
#Region "Delete records"
  Public Sub DB_Delete(schl As Integer, itemNo As Integer)
    'create SQL command
    Dim SQLcmd As String = "Delete From Lists"
    SQLcmd &= " Where Section_Name = '>" & lcl_SQLID.Replace("'", "''") & "'"
    ' Without a school in 1 to 999, every row of the section is deleted. With such a school but an
    ' itemNo of zero or less, all of that school's items are deleted.
    If schl > 0 AndAlso schl < 1000 Then
      SQLcmd &= " And School_No = " & schl.ToString
      If itemNo > 0 Then SQLcmd &= " And Key_Name = 'ListItem_" & itemNo.ToString("00") & "'"
    End If

    Dim RC As Integer = Nothing
    Dim RecCount As Long = 0
    Try
      StartDB.DB_Access.Run_SQL_Cmd(StartDB.NA_Globals.DBType, SQLcmd, RC, RecCount)
    Catch ex As Exception
      If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.RethrowAfterHandling, 235163, _
          "There was a problem deleting from list of logins/schools (rc=" & RC.ToString & ")", _
          ex, "Please notify Nurse's Aide Support about this error.", _
          "SchoolList.DB_Delete") Then Throw
    End Try

  End Sub
#End Region
#Region "Fetch school list from database"
  Public Sub Fetch()
    ' Only these caches are cleared here; GetAllSystemSchoolsWithNames resets the system-school
    ' strings itself whenever it runs.
    lcl_ListofActiveSchools = ""
    lcl_ListofActiveSchoolsWithNames = ""
    lcl_ListofAllSchools = ""
    lcl_ListofAllSchoolsWithNames = ""
    Me.Clear()
    lclSchoolNames = New List(Of String)

    Dim idx As Integer
    Dim schools As New List(Of Int32)

    ' For MS Access every system school is loaded first, and the rows read below can only flip
    ' signs.
    If StartDB.NA_Globals.DBType = DBTypes.MSAccess Then
      GetAllSystemSchoolsWithNames(schools, lclSchoolNames)
      Me.Merge(schools)

      ' Removes school 999 together with the name at the same index, so the two lists stay
      ' aligned.
      idx = IndexOf(999)
      If idx > -1 Then
        RemoveAt(idx)
        lclSchoolNames.RemoveAt(idx)
      End If
    End If

    If lcl_SQLID.Trim.Length > 0 Then
      Dim SQLcmd, nme As String
      Dim schlNum As Int16
      Dim schlTrans As Int16

      Const InvalidObjMsg As String = "Invalid object name"
      Dim drSL As SqlClient.SqlDataReader = Nothing
      Try
        'create SQL command 
        SQLcmd = "Select l.School_No, l.Key_Value, s.School_Name"
        SQLcmd &= " From Lists as l (Nolock)"
        SQLcmd &= " Left Join Schools as s (Nolock)"
        SQLcmd &= " On l.School_No = s.School_No"
        SQLcmd &= " Where l.Section_Name = '>" & lcl_SQLID.Replace("'", "''") & "'"
        SQLcmd &= " And l.School_No Between 1 And 999"
        SQLcmd &= " And l.Key_Value IN('Y', 'N')"
        ' Rows come in ListItem_nn order, so for databases other than Access the list follows the
        ' order in which items were saved.
        SQLcmd &= " Order By l.Key_Name asc"

        drSL = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, SQLcmd)

        If drSL.HasRows Then
          While drSL.Read
            schlNum = GenDB.drShrt(drSL, "School_No") 'add this school to the list (in the approportiate array)
            nme = GenDB.drStr(drSL, "School_Name")

            SQLcmd = GenDB.drStr(drSL, "Key_Value").Trim.ToUpper
            ' A key value starting with N marks the school hidden (-1); every other value read
            ' here counts as in use.
            If SQLcmd.Length > 0 AndAlso "N" = SQLcmd.Substring(0, 1) Then
              schlTrans = -1
            Else
              schlTrans = 1
            End If

            ' For other database types, the signed number is merged and its name added only if
            ' Merge accepts it. A school repeated in later rows therefore keeps its first state,
            ' and the names stay aligned. These names are the bare School_Name, without the number
            ' prefix that GetAllSystemSchoolsWithNames adds.
            If StartDB.NA_Globals.DBType = DBTypes.MSAccess Then
              If schlTrans = -1 Then
                ' for DB 1, visibility is determined by key_Value in list
                idx = IndexOf(schlNum)
                ' Only an existing entry is negated; a school absent from the system list is
                ' ignored.
                If idx > -1 Then Me.Item(idx) = -Me.Item(idx)
              End If
            Else
              'for DB 3 (and higher) the Merge method takes care of visibility (see below)
              'also, to handle DB 3+ name duplication pbm, if merge is successful,
              '      add school name to list
              If Me.Merge(schlTrans * schlNum) Then lclSchoolNames.Add(nme)
            End If
          End While
        End If

        ' When the section yields no usable rows, every system school becomes the list, all marked
        ' in use.
        If Me.Count = 0 Then
          StartDB.DB_Access.CloseDataReader(drSL)
          GetAllSystemSchoolsWithNames(schools, lclSchoolNames)
          Me.Merge(schools)
        End If

      Catch ex As Exception
        ' SQL Server reports a missing table or view as "Invalid object name"; that error is
        ' ignored, and the list keeps whatever was already loaded.
        If ex.Message.StartsWith(InvalidObjMsg, StringComparison.InvariantCultureIgnoreCase) Then
          'Do nothing
        Else
          If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.RethrowAfterHandling, 235161, _
              "There was a problem retrieving list of schools", _
              ex, "Please notify Nurse's Aide Support about this error.", _
              "SchoolList.Fetch") Then Throw
        End If
      Finally
        StartDB.DB_Access.CloseDataReader(drSL)
      End Try
    End If

  End Sub
    ''' <summary>
    ''' Appends to the caller's lists without clearing them and rebuilds both system-school cache
    ''' strings from scratch. Rows arrive in School_Name order, and each name has the form "12 -
    ''' Name".
    ''' </summary>
    Public Sub GetAllSystemSchoolsWithNames(ByRef schlNums As List(Of Int32), ByRef schlNames As List(Of String))
        Dim SQLcmd, snum, nme As String
        Dim schl As Int16
        Dim drSL As SqlClient.SqlDataReader = Nothing
        Try
            lcl_ListofAllSystemSchools = ""
            lcl_ListofAllSystemSchoolsWithNames = ""

            'create SQL command 
            SQLcmd = "Select School_No, School_Name From Schools (Nolock)"
            SQLcmd &= " Where School_No Between 1 and 999"
            SQLcmd &= " Order By School_Name asc"
            drSL = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, SQLcmd)
            If drSL.HasRows Then
                While drSL.Read
                    schl = GenDB.drShrt(drSL, "School_No")
                    schlNums.Add(schl)
                    snum = schl.ToString
                    nme = snum & " - " & GenDB.drStr(drSL, "School_Name")
                    schlNames.Add(nme)
                    ' Both strings get their separator before each entry except the first.
                    If lcl_ListofAllSystemSchools.Length > 0 Then
                        lcl_ListofAllSystemSchools &= ", "
                        lcl_ListofAllSystemSchoolsWithNames &= StartDB.CRLF
                    End If
                    lcl_ListofAllSystemSchools &= snum
                    lcl_ListofAllSystemSchoolsWithNames &= nme
                End While
            End If
        Catch ex As Exception
            If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.RethrowAfterHandling, 235161,
          "There was a problem retrieving list of all schools",
          ex, "Please notify Nurse's Aide Support about this error.",
          "SchoolList.GetAllSystemSchoolsWithNames") Then Throw
        Finally
            StartDB.DB_Access.CloseDataReader(drSL)
        End Try
    End Sub
#End Region

#Region "Merge school list into active list (with visibility resolution)"
  Public Function Merge(schlNo As Int32) As Boolean
    ' A school already present in either sign is refused, so the first state merged wins: once 5
    ' is in the list, Merge(-5) returns False and 5 stays in use.
    If Me.Contains(schlNo) Then Return False
    If Me.Contains(-schlNo) Then Return False
    Me.Add(schlNo)
    Return True
  End Function
  Public Sub Merge(schls As List(Of Int32))
    ' Results are ignored, so duplicates in schls are dropped without notice.
    For Q As Integer = 0 To schls.Count - 1
      Me.Merge(schls(Q))
    Next
  End Sub
#End Region

End Class
