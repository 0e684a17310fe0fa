' Holds one student's screening records as a list and moves them between that list and the
' Screenings table. Get_Scrns clears the list, builds a WHERE clause from the student key, an
' optional type and an optional date, stamps FetchTime and hands the clause to the base loader.
' The DB_Delete overloads build a matching DELETE and run it at once. BuildDeleteStatement instead
' builds a DELETE that spares every row still in the list, so the list should hold one student's
' rows when it is called. Closest-date search, duplicate removal and sorting work only on the
' items already loaded.
Option Compare Text
Option Strict On
Imports System.Runtime.InteropServices
Imports System.Text

<ComVisible(False)>
Partial Public Class Screenings
   Inherits GenericDBTable(Of Screening)
   Public Const TblName As String = "SCREENZ"   'the flag Student.Modified knows this table by

   ''' <summary>
   ''' Set from the error handler's answer in DB_Delete; when True, the caught exception is raised
   ''' again to the caller.
   ''' </summary>
   Private rethrow As Boolean
   Private lclClsName As String
   ''' <summary>
   ''' InitLocalVars fills this with "Screenings" during construction, and the DELETE statements
   ''' built here use it as the table name.
   ''' </summary>
   Private lclTableName As String
   Private lclObjType As String
   Private lclDfltSortOrder As String
   Private lclNeedKey As Boolean
   Private lclMirror As Boolean
   Private lclIgnoreInvalidRecs As Boolean

   Public Sub New()
      MyBase.New()
      ' The fields are passed ByRef, so the override below writes straight into them; lclMirror is
      ' not assigned there and keeps its default of False.
      InitLocalVars(lclClsName, lclTableName, lclObjType, lclDfltSortOrder, lclNeedKey, lclMirror, lclIgnoreInvalidRecs)
      lclFetchTime = DateTime.Now
   End Sub 'New

   ''' <summary>
   ''' NeedKey is False because rows have no single generated key column; BuildDeleteStatement and
   ''' RemoveDups tell rows apart by student, type, date and measure instead.
   ''' </summary>
   Friend Overrides Sub InitLocalVars(ByRef ClsName As String, ByRef TableName As String, ByRef ObjType As String, ByRef DfltSortOrder As String, ByRef NeedKey As Boolean, ByRef Mirror As Boolean, ByRef IgnoreInvalidRecs As Boolean)
      ClsName = "Screenings"
      TableName = "Screenings"
      ObjType = "Screening"
      ' Rows come back ordered by student, newest date first, then type, then measure descending.
      DfltSortOrder = "Student_Key, Screening_Date Desc, Screening_Type, Screening_Measure desc"
      NeedKey = False
      IgnoreInvalidRecs = True
   End Sub 'InitLocalVars

   Private lclFetchTime As DateTime      'when collection of screenings was fetched from db
   Public Property FetchTime() As DateTime
      Get
         Return lclFetchTime
      End Get
      Set(ByVal Value As DateTime)
         If IsDBNull(Value) Then
            lclFetchTime = DateTime.Now
         Else
            lclFetchTime = Value
         End If
      End Set 'Value
   End Property
   ''' <summary>
   ''' Both overloads return -1 and leave rec unchanged, since the records carry no generated key.
   ''' </summary>
   Public Overrides Function AssureKeyIsSet(ByRef rec As Screening) As Int32
      Return -1      'there is no key for this table/object
   End Function   'AssureKeyIsSet

   Public Overrides Function AssureKeyIsSet(ByRef rec As Screening, ByVal nextKy As Int32) As Int32
      Return -1      'there is no key for this table/object
   End Function   'AssureKeyIsSet

   ''' <summary>
   ''' Ky is used only when the list is empty: a positive Ky then deletes all of that student's
   ''' rows, and zero or a negative Ky yields an empty string. With items present, each item adds
   ''' one parenthesised type, date and measure group to a NOT (...) joined by OR, so a list of two
   ''' items deletes every other row of the student and keeps those two.
   ''' </summary>
   Public Overrides Function BuildDeleteStatement(ByVal Ky As Int32) As String
      Dim sb As New StringBuilder

      If Me.Count = 0 Then                  'just delete all by student_key
         If Ky > 0 Then
            sb.Append("Delete From " & lclTableName)
            sb.Append(" Where Student_Key = " & Ky.ToString)
         End If
      Else                            'We need to exclude the ones in the array from being deleted
         sb.Append("Delete From " & lclTableName)
         ' The student key is taken from item 0, so items of another student only add exclusions
         ' and never widen the delete to that student.
         sb.Append(" Where Student_Key = " & Me(0).Student_Key.ToString)
         sb.Append(" And Not (")
         For i As Int32 = 0 To Me.Count - 1
            If i > 0 Then sb.Append(" OR ")
            sb.Append("(Screening_Type = " & GenDB.Prep_Fld(Me.Item(i).Screening_Type))
            sb.Append(" And Screening_Date = " & GenDB.Prep_Fld(Me.Item(i).Screening_Date))
            sb.Append(" And Screening_Measure = " & GenDB.Prep_Fld(Me.Item(i).Screening_Measure) & ")")
         Next
         sb.Append(")")
      End If

      Return sb.ToString
   End Function  'BuildDeleteStatement

   ''' <summary>
   ''' An index outside 0 to Count-1 returns a new blank Screening instead of throwing.
   ''' </summary>
   Public Function Copy(ByVal Index As Int32) As Screening
      If Index >= 0 AndAlso Index < Me.Count Then
         Return Copy(Me(Index))
      Else
         Return New Screening
      End If
   End Function   'copy

   ''' <summary>
   ''' Builds a new Screening and assigns every property from fromScrn; fromScrn itself is never
   ''' reassigned despite ByRef.
   ''' </summary>
   Public Shared Function Copy(ByRef fromScrn As Screening) As Screening
      Dim tmp As New Screening

      With fromScrn
         tmp.Student_Key = .Student_Key
         tmp.Screening_Type = .Screening_Type
         tmp.Screening_Date = .Screening_Date
         tmp.Screening_Measure = .Screening_Measure
         tmp.Screening_Value = .Screening_Value
         tmp.Referred = .Referred
         tmp.Under_Care = .Under_Care
         tmp.Completed = .Completed
         tmp.Administered_By = .Administered_By
         tmp.Condition = .Condition
         tmp.ExtraInfo = .ExtraInfo
         tmp.Notes = .Notes
         tmp.Last_Changed = .Last_Changed
         tmp.Result = .Result
         tmp.School_No = .School_No
         tmp.ReScreen = .ReScreen
         tmp.TestRes1 = .TestRes1
         tmp.TestRes2 = .TestRes2
         tmp.Device = .Device
         tmp.ListItems = .ListItems
      End With

      Return tmp
   End Function   'copy

   ''' <summary>
   ''' Hides the base Count with a method that returns the same number.
   ''' </summary>
   Public Shadows Function Count() As Int32
      Return MyBase.Count
   End Function   'count

   ''' <summary>
   ''' An empty type plus the placeholder date makes the full overload delete every screening of the
   ''' student.
   ''' </summary>
   Overloads Sub DB_Delete(ByVal dbtyp As Int16,
                           ByVal student_ky As Integer)
      DB_Delete(dbtyp, student_ky, "", #1/1/1900#)

   End Sub 'DB_Delete

   ''' <summary>
   ''' With a type but the placeholder date, this deletes every screening of that type for the
   ''' student.
   ''' </summary>
   Overloads Sub DB_Delete(ByVal dbtyp As Int16,
                           ByVal student_ky As Integer,
                           ByVal styp As String)
      DB_Delete(dbtyp, student_ky, styp, #1/1/1900#)

   End Sub 'DB_Delete

   ''' <summary>
   ''' A date filter is added only when a non-blank type is given and the date is on or after the
   ''' early cutoff; with a blank type the date is ignored and the delete covers the whole student.
   ''' </summary>
   Overloads Sub DB_Delete(ByVal dbtyp As Int16,
                           ByVal student_ky As Integer,
                           ByVal styp As String,
                           ByVal scr_dat As DateTime)
      Dim sql As String
      Dim rc As Integer = 0
      Try

         sql = "DELETE FROM " & lclTableName
         sql &= " WHERE Student_Key = " & student_ky.ToString
         If styp.Trim.Length > 0 Then
            sql &= " AND Screening_Type = " & GenDB.Prep_Fld(styp, 12S)
            If scr_dat < #1/3/1900# Then
               scr_dat = #1/1/1900#
            Else
               sql &= " AND Screening_Date = " & GenDB.Prep_Fld(scr_dat)
            End If
         Else
            scr_dat = #1/1/1900#
         End If

         ' Runs immediately against the given database type; the in-memory list is left as it is.
         StartDB.DB_Access.Run_SQL_Cmd(dbtyp, sql, rc)

      Catch ex As Exception
         sql = "Error when attempting to delete " & lclObjType & "(s) in database." &
         StartDB.CRLF & lclObjType & "(s) not Deleted!"
         ' HandleError reports the failure with this message, code and source. Its Boolean result
         ' decides whether the bare Throw below re-raises the original exception with its stack
         ' intact.
         Me.rethrow = (StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.handleAsErr,
                                                      235089,
                                                      sql,
                                                      ex,
                                                      "No remedy is available.",
                                                      lclClsName & ":DB_Delete"))
         If Me.rethrow Then Throw
      End Try
   End Sub        'DB_Delete

   ''' <summary>
   ''' Screenings have no child tables, so adding or updating a record needs no further work.
   ''' </summary>
   Public Overrides Sub DB_Add_SubTables(ByVal dbtyp As Int16, ByRef rec As Screening)

   End Sub 'DB_Add_SubTables

   Public Overrides Sub DB_Update_SubTables(ByVal dbtyp As Int16,
                              ByRef rec As Screening)
      'nothing to do here right now
   End Sub 'DB_Update_SubTables

   ''' <summary>
   ''' The shorter overloads pass an empty type, the placeholder date and -1, so the full overload
   ''' loads all of the student's rows from the configured database type.
   ''' </summary>
   Public Overloads Function Get_Scrns(ByVal student_ky As Integer) As Integer
      Return Get_Scrns(student_ky, "", #1/1/1900#, -1S)

   End Function   'Get_Scrns

   Public Overloads Function Get_Scrns(ByVal student_ky As Integer,
                                        ByVal styp As String) As Integer
      Return Get_Scrns(student_ky, styp, #1/1/1900#, -1S)

   End Function   'Get_Scrns

   Public Overloads Function Get_Scrns(ByVal student_ky As Integer,
                                        ByVal styp As String,
                                        ByVal scr_dat As DateTime) As Integer
      Return Get_Scrns(student_ky, styp, scr_dat, -1S)

   End Function   'Get_Scrns

   ''' <summary>
   ''' Replaces the list contents with the rows found and returns whatever Load_col returns for the
   ''' built clause.
   ''' </summary>
   Public Overloads Function Get_Scrns(ByVal student_ky As Integer,
                                        ByVal styp As String,
                                        ByVal scr_dat As DateTime,
                                        ByVal dbtyp As Int16) As Integer
      Dim where_cls As String

      'Clear out the collection
      Me.Clear()
      ' -1 means use the database type held in StartDB.NA_Globals.
      If dbtyp = -1S Then
         dbtyp = StartDB.NA_Globals.DBType
      End If

      where_cls = "Student_Key = " & student_ky.ToString
      If styp.Trim.Length > 0 Then
         where_cls &= " AND Screening_Type = " & GenDB.Prep_Fld(styp.Trim, 12S)
         ' To filter, the date must be strictly after the early cutoff, and, as in DB_Delete, it
         ' only counts when a type is also given.
         If (scr_dat > #1/3/1900# AndAlso
             IsDate(scr_dat)) Then
            where_cls &= " AND Screening_Date = " & GenDB.Prep_Fld(scr_dat)
         End If             'if passed in screen_date is valid
      End If       'if we have a screening type to use

      ' Stamped before the load, so it records when the query was issued.
      FetchTime = DateTime.Now
      Return Me.Load_col(where_cls, dbtyp)   'return collection of screenings
   End Function   'Get_Scrns

   ''' <summary>
   ''' A blank measure lets any measure of that type match.
   ''' </summary>
   Public Function GetClosestScreening(ByVal dat As DateTime, ByVal maxDays As Int32, ByVal scrnTyp As String) As Int32
      Return GetClosestScreening(dat, maxDays, scrnTyp, "")
   End Function

   ''' <summary>
   ''' Returns the index of the item of the given type (and of the given measure when not blank)
   ''' whose date is fewest whole days from dat within maxDays, or -1. Example: with maxDays 30 and
   ''' items 9 and then 5 days away, the first sets result 0 and minDys 9, and the second beats it,
   ''' so the result is 1.
   ''' </summary>
   Public Function GetClosestScreening(ByVal dat As DateTime, ByVal maxDays As Int32, ByVal scrnTyp As String, ByVal scrnMeas As String) As Int32
      Dim result As Int32 = -1S     'assume no screening found
      Dim chkAllMeas As Boolean
      Dim i, minDys, dys As Int32
      Dim scrn As Screening

      chkAllMeas = (scrnMeas.Trim.Length = 0)

      ' This starting value also caps the search: a distance of 9999 days or more is never chosen,
      ' whatever maxDays is.
      minDys = 9999     'will replace with the closest dates we find
      For i = 0 To Me.Count - 1
         scrn = Me.Item(i)
         'first check the screening type
         If String.Compare(scrn.Screening_Type, scrnTyp, StringComparison.InvariantCultureIgnoreCase) = 0 Then
            'verify measure either not passed in or equals passed in type
            If chkAllMeas OrElse String.Compare(scrn.Screening_Measure, scrnMeas, StringComparison.InvariantCultureIgnoreCase) = 0 Then
               ' TimeSpan.Days drops any part-day remainder, so dates less than 24 hours apart
               ' count as 0 days.
               dys = Math.Abs(scrn.Screening_Date.Subtract(dat).Days)
               ' The strict less-than keeps the earlier item when two distances tie.
               If dys <= maxDays AndAlso
                  dys < minDys Then
                  result = i
                  ' A zero-day distance cannot be beaten, so the scan stops.
                  If dys = 0 Then Exit For  'found an exact match so quit trying
                  minDys = dys      'some day difference
               End If
            End If         'screening measure matches
         End If            'screening type matches
         scrn = Nothing    'release memory
      Next           'through collection of screenings

      Return result
   End Function   'GetClosestScreening

   ''' <summary>
   ''' ToUpper makes the ACANTHOSIS and COLOR exceptions match any casing; all other records need a
   ''' value or notes.
   ''' </summary>
   Public Overrides Function RecordIsValid(ByRef rec As Screening) As Boolean
      'Because it is valid to have no screening value for some screens
      'we will return true for those screenings that have no screening valuue
      'but are all the screening types that are valid with no values

      Return (rec.Screening_Date > #1/3/1900# AndAlso
              rec.Screening_Type.Trim.Length > 0 AndAlso
              rec.Screening_Measure.Trim.Length > 0 AndAlso
              (rec.Screening_Value.Trim.Length > 0 OrElse
               rec.Notes.Trim.Length > 0 OrElse
               rec.Screening_Type.ToUpper = "ACANTHOSIS" OrElse
               rec.Screening_Measure.ToUpper = "COLOR"))
   End Function   'RecordIsValid

   ''' <summary>
   ''' Removes duplicate screenings from this collection.
   ''' </summary>
   Public Sub RemoveDups()
      Dim key As String
      Dim chk As New List(Of String)

      ' Walking backwards means RemoveAt only shifts items that were already checked. As a result,
      ' the last occurrence of each key is kept and earlier ones are dropped.
      For i As Int32 = Me.Count - 1 To 0 Step -1
         With Me.Item(i)
            ' Time of day, value and the other fields are not part of the key, so they do not make
            ' two records distinct.
            key = .Student_Key.ToString & "|"
            key &= .Screening_Type.ToUpper & "|"
            key &= .Screening_Date.ToString("yyyyMMdd") & "|"
            key &= .Screening_Measure.ToUpper
         End With
         If chk.Contains(key) Then        'ignore the real duplicate
            Me.RemoveAt(i)              'remove duplicate from our collection
         Else
            chk.Add(key)
         End If
      Next
   End Sub 'RemoveDups

   ''' <summary>
   ''' Reorders the list by up to three key parts chosen by number: 1 is type padded to 12, 2 is
   ''' date as yyyyMMdd, 3 is measure without plus signs padded to 12, and 4 is value padded to 12.
   ''' An index outside 1 to 5 does nothing, index2 and index3 outside that range are dropped, and 5
   ''' is accepted but adds nothing to the key.
   ''' </summary>
   Public Sub SortMe(ByVal index As Int32,
                     ByVal index2 As Int32,
                     ByVal index3 As Int32,
                     ByVal reverse As Boolean)
      Dim s As Int32 = Me.Count()
      Dim i, whichIdx, sel As Int32
      Dim x As Int32 = s - 1
      Dim key As String
      ' The arrays are sized from Count before the early return, giving one slot per item.
      Dim keys(x) As String
      Dim idxs(x) As Int32
      Dim scrn As Screening

      If s < 2 OrElse index < 1 OrElse index > 5 Then Return

      If index2 < 1 OrElse index2 > 5 Then index2 = -1
      If index3 < 1 OrElse index3 > 5 Then index3 = -1
      ' s is reused as the fill position for keys and starts one below the first slot.
      s = -1

      'Build keys and call sort routine
      For Each scrn In Me
         With scrn
            key = ""
            For whichIdx = 0 To 2
               If whichIdx = 0 Then
                  sel = index
               ElseIf whichIdx = 1 Then
                  ' Continue For skips to the next key part when a secondary or tertiary key is
                  ' unused.
                  If index2 = -1 Then Continue For
                  sel = index2
               Else
                  If index3 = -1 Then Continue For
                  sel = index3
               End If

               Select Case sel
                  Case 1
                     ' Padding to a fixed width keeps the following key parts lined up, so string
                     ' order follows the chosen fields in turn.
                     key &= scrn.Screening_Type.PadRight(12, " "c)
                  Case 2
                     key &= scrn.Screening_Date.ToString("yyyyMMdd")
                  Case 3
                     key &= scrn.Screening_Measure.Replace("+", "").PadRight(12, " "c)
                  Case 4
                     key &= scrn.Screening_Value.PadRight(12, " "c)
               End Select
            Next
            s += 1
            keys(s) = key
         End With
      Next

      ' idxs receives the item positions in key order, and the loop below uses them to pick the
      ' items.
      SharedFns.Sort_strs(keys, idxs)  'make a sorted index

      'Now construct a sorted collection of our items
      Dim sortedScrns As New Screenings

      s = 0
      For i = 0 To Me.Count - 1
         scrn = Me.Item(idxs(i))
         sortedScrns.Add(scrn)
         scrn = Nothing
      Next
      ' The list is emptied and refilled from the sorted copy.
      Me.Clear()
      Me.AddRange(sortedScrns)
      ' Reversing flips the whole combined order, so every key part becomes descending.
      If reverse Then
         Me.Reverse()      'we need the reverse order on this list
      End If
   End Sub

   ''' <summary>
   ''' Nothing needs resetting for this table when the connection drops.
   ''' </summary>
   Public Overrides Sub WhenConnDropped(ByRef rec As Screening)
      'no where clause necessary here
   End Sub
End Class   'Screenings
