' Builds a school immunization report section by counting students against nine vaccine
' requirements and then filling the section's text fields. CollectData reads each student from dr
' and keeps those enrolled by asofDate in grades K to 12. For each requirement it gets a category
' code, which adds to count slots 0 to 20 of RptData; slots 21 to 40 then hold each count per 1000
' enrolled. Two scalar queries give the enrollment and the number of students with no immunization
' records. UpdateSQLInfo must run after CollectData, because it reads the grds, adjEnrollment and
' noRecs values that CollectData sets.
Option Compare Text
Imports NAV4_DBAcc

Partial Public Class RptOregon_SecH
  Inherits NABaseRpt
#Region "Private Properties"
#End Region
#Region "Data Collection"
  ''' <summary>
  ''' Reads dr through to its end and leaves RptData all zero when there are no rows; any error goes
  ''' to Err_Hndler, and the Finally block closes the reader in every case.
  ''' </summary>
  Private Sub CollectData()
    Try
      Dim age As Integer, first As Integer,
        rCode As Short,
        stuKey As Integer, genDate As Date,
        exempt As String = "", adjGrade As Short,
        catCode As Integer,
        mmd As Short, k4 As Short,
        immPolio As Short,
        rCodes As List(Of Integer), adjDate As Date
      ' Sizes RptData to 41 zeroed slots, from 0 to 40.
      ReDim RptData(40)
      Dim i As Integer, exempt2 As String, immunz As New Immunizations
      If dr.HasRows = False Then Exit Sub
      ' Uses polio code 1014 unless a required immunization has code 1002, 1013 or 1014; the first
      ' match wins because of Exit For.
      immPolio = 1014
      For Each st In RptStuf.Immunz_All
        If st.Required = True Then
          Select Case st.Immuniz_Code
            Case 1002, 1013, 1014
              immPolio = st.Immuniz_Code
              Exit For
          End Select
        End If
      Next
      i = 0
      While dr.Read = True
        i += 1 : ReportData.Progress = i
        adjDate = GenDB.drDat(dr, "Enrolled")
        If adjDate > asofDate Then Continue While
        ' Grade 0 is kindergarten, which UpdateSQLInfo prints as "K"; students whose grade falls
        ' outside 0 to 12 are skipped.
        adjGrade = SharedFns.Calc_Grade(GenDB.drShrt(dr, "Yr_Started_K"), asofDate)
        If adjGrade < 0 OrElse adjGrade > 12 Then Continue While

        ' Keeps the distinct grades seen, for the grades-served text.
        If grds.Contains(adjGrade) = False Then grds.Add(adjGrade)
        GenDB.drStr(dr, "Gender")
        genDate = GenDB.drDat(dr, "Date_of_Birth")
        age = SharedFns.Calc_Age(genDate, asofDate)
        stuKey = GenDB.drInt(dr, "Student_Key")
        immunz.Clear() : first = immunz.Get_Immuns(stuKey)
        ' Walks backwards so that RemoveAt never shifts an index still to be visited; it drops
        ' doses given before birth, except doses dated on or before 1/3/1900, and resets the
        ' deferral date on the doses it keeps.
        For ndx = immunz.Count - 1 To 0 Step -1
          If (genDate > immunz(ndx).Immunized_On) AndAlso
         (#1/3/1900# < immunz(ndx).Immunized_On) Then
            immunz.RemoveAt(ndx)
          Else : immunz(ndx).Deferral_Date = #1/1/1900#
          End If
        Next

        ' first now counts the nine requirements, 0 to 8.
        rCodes = New List(Of Integer) : first = 0
        While first < 9
          Select Case first
            Case 0
              ' Each case sets the vaccine code, the RptData slot for category 6 (mmd) and the
              ' slot for exempt cases (k4); a value of -1 means that requirement has no such slot.
              rCode = 1001 : mmd = 7 : k4 = 13
            Case 1
              rCode = immPolio
              mmd = 8 : k4 = 14
            Case 2
              rCode = 1010 : mmd = 9 : k4 = 15
            Case 3
              rCode = 1006 : mmd = 10 : k4 = -1
            Case 4
              rCode = 1007 : mmd = 11 : k4 = 16
            Case 5
              rCode = 1008 : mmd = -1 : k4 = 17
            Case 6
              rCode = 1009 : mmd = -1 : k4 = 18
            Case 7
              rCode = 1005 : mmd = 12 : k4 = 19
            Case 8
              rCode = 1011 : mmd = -1 : k4 = 20
          End Select
          exempt2 = ImmVaccine.Get_Exemption(immunz, rCode, asofDate).ToUpper
          catCode = State_ImmReqs.Det_OR_Imm_Category(immunz, rCode, genDate, adjDate,
           adjGrade, age, asofDate, exempt)
          'Covid Grandfather Rule - Version 4.3.2 - 12/06/2023
          If rCode = 1006 Then
            ' For code 1006, any category other than 7 or 8 is replaced by the category for 1008,
            ' and a 1008 result of 6 is in turn replaced by the category for 1009.
            If catCode <> 7 AndAlso catCode <> 8 Then
              catCode = State_ImmReqs.Det_OR_Imm_Category(immunz, 1008, genDate, adjDate,
                  adjGrade, age, asofDate, exempt)
              If catCode = 6 Then _
              catCode = State_ImmReqs.Det_OR_Imm_Category(immunz, 1009, genDate, adjDate,
                  adjGrade, age, asofDate, exempt)
            End If
          ElseIf rCode = immPolio AndAlso age >= 216 Then
            ' At ages of 216 and up, the polio category is worked out as if the age were 215.
            catCode = State_ImmReqs.Det_OR_Imm_Category(immunz, rCode, genDate,
             adjDate, adjGrade, 215, asofDate, exempt)
          End If
          ' For category 2 with a k4 slot, the first sub-record's exemption is used, or the
          ' requirement-level exemption when that is blank; HCP changes the category to 12 and
          ' MODULE to 22. Only a changed category adds to RptData(k4). For example, 1007 with
          ' "HCP" gives 12 and adds to RptData(16).
          Select Case catCode
            Case 2
              If k4 > 12 Then
                Dim subs As Immunizations = immunz.Get_SubRecs(rCode)
                If subs.Count > 0 OrElse exempt2.Length > 0 Then
                  If subs.Count > 0 Then
                    exempt = subs(0).Exemption.ToUpper
                  Else : exempt = ""
                  End If
                  If exempt.Trim.Length = 0 Then exempt = exempt2
                  If exempt.Contains("HCP") = True Then
                    catCode = 12
                  ElseIf exempt.Contains("MODULE") Then
                    catCode = 22
                  End If
                End If
                subs = Nothing
                If catCode = 2 Then Exit Select
                RptData(k4) += 1 : Exit Select
              End If
            Case 6
              ' The test mmd > 6 leaves out requirements whose mmd is -1; category 6 on the last
              ' requirement, 1011, also adds to RptData(0).
              If mmd > 6 Then RptData(mmd) += 1
              If first = 8 AndAlso adjGrade <= 12 Then RptData(0) += 1
            Case 1
            Case 3, 4, 5, 7, 9
            Case Else
              ' Categories not listed are counted only for polio, in RptData(8).
              If first = 1 Then RptData(mmd) += 1
          End Select
          ' rCodes ends up holding the nine categories in requirement order, and
          ' OR_Category_Primary reduces them to one value.
          rCodes.Add(catCode) : Do_Events() : first += 1
        End While
        first = State_ImmReqs.OR_Category_Primary(rCodes, exempt)
        If first = 6 Then RptData(1) += 1

        If rCodes.Count > 0 Then
          ' RptData(2) counts students with any category 1 or 9, and RptData(3) those with any 12
          ' or 22. RptData(4) and RptData(5) split that by 22 and 12, and RptData(6) counts those
          ' exemptions when no 1, 3, 4, 5, 6, 7 or 9 appears.
          If rCodes.Contains(1) OrElse rCodes.Contains(9) Then
            RptData(2) += 1 : End If
          If rCodes.Contains(12) OrElse rCodes.Contains(22) Then
            RptData(3) += 1 : If rCodes.Contains(22) Then RptData(4) += 1
            If rCodes.Contains(12) Then RptData(5) += 1
            If rCodes.Contains(1) = False AndAlso rCodes.Contains(3) = False AndAlso
               rCodes.Contains(4) = False AndAlso rCodes.Contains(5) = False AndAlso
               rCodes.Contains(6) = False AndAlso rCodes.Contains(7) = False AndAlso
               rCodes.Contains(9) = False Then RptData(6) += 1
          End If
        End If
        Do_Events()
      End While
      ' Counts students in the school clause whose Yr_Started_K falls in the range for grades 12
      ' to 0; unlike the loop, this count ignores the Enrolled date.
      exempt = "Select Count(Student_Key) From Students" & " Where " & schlClause &
         " And Yr_Started_K Between " & GenDB.Prep_Fld(SharedFns.Get_Yr_Started_K(12)) &
         " And " & GenDB.Prep_Fld(SharedFns.Get_Yr_Started_K(0))
      exempt = RptStuf.DB_Access.ScalarResult(RptStuf.NA_Globals.DBType, exempt)
      ' The "0" prefix makes an empty result parse as 0; for example, "523" becomes "0523", which
      ' is 523.
      adjEnrollment = SharedFns.ParseInt("0" & exempt, 0)
      ' A count below one is replaced so the rate divisions never divide by zero; the real
      ' count is put back once the rates are built.
      Dim enrolled As Integer = adjEnrollment
      If adjEnrollment < 1 Then adjEnrollment = 1000000
      ' Each rate is 1000 × count / enrollment, rounded with RoundNum and then converted by CInt;
      ' for example, 12 of 480 gives 25.
      RptData(21) = CInt(SharedFns.RoundNum(1000 * RptData(7) / adjEnrollment, 0.1))
      RptData(22) = CInt(SharedFns.RoundNum(1000 * RptData(8) / adjEnrollment, 0.1))
      RptData(23) = CInt(SharedFns.RoundNum(1000 * RptData(9) / adjEnrollment, 0.1))
      RptData(24) = CInt(SharedFns.RoundNum(1000 * RptData(11) / adjEnrollment, 0.1))
      RptData(25) = CInt(SharedFns.RoundNum(1000 * RptData(10) / adjEnrollment, 0.1))
      RptData(26) = CInt(SharedFns.RoundNum(1000 * RptData(10) / adjEnrollment, 0.1))
      RptData(27) = CInt(SharedFns.RoundNum(1000 * RptData(12) / adjEnrollment, 0.1))
      RptData(28) = CInt(SharedFns.RoundNum(1000 * RptData(0) / adjEnrollment, 0.1))
      RptData(29) = CInt(SharedFns.RoundNum(1000 * RptData(1) / adjEnrollment, 0.1))
      ' exempt2 now holds an SQL filter on immunization codes rather than an exemption.
      exempt2 = "Immuniz_Code IN (1001, 1012, 1019, 1011, 1005, 1024, 1006, " &
       "1007, 1008, 1009, 1025, 1002, 1013, 1014, 1010, 1025)"
      ' Counts students at grade K or above who have no Immunizations row with any of the listed
      ' codes.
      exempt = "Select Count(Student_Key) From Students" & " Where " & schlClause &
         " And Yr_Started_K <= " & GenDB.Prep_Fld(SharedFns.Get_Yr_Started_K(0))
      exempt &= " And Student_Key Not IN("
      'Version 4.3.1 - 01/24/2023 - add exempt2 to return
      exempt &= "Select Distinct i.Student_Key From Immunizations as i"
      exempt &= " Left Join Students as s On i.Student_Key = s.Student_Key"
      exempt &= " Where Yr_Started_K <= " & GenDB.Prep_Fld(SharedFns.Get_Yr_Started_K(0)) &
          " And " & exempt2 & " And " & schlClause & ")"
      exempt = RptStuf.DB_Access.ScalarResult(RptStuf.NA_Globals.DBType, exempt)
      noRecs = SharedFns.ParseInt("0" & exempt, 0)
      RptData(30) = CInt(SharedFns.RoundNum(1000 * noRecs / adjEnrollment, 0.1))

      RptData(31) = CInt(SharedFns.RoundNum(1000 * RptData(2) / adjEnrollment, 0.1))
      RptData(32) = CInt(SharedFns.RoundNum(1000 * RptData(13) / adjEnrollment, 0.1))
      RptData(33) = CInt(SharedFns.RoundNum(1000 * RptData(14) / adjEnrollment, 0.1))
      RptData(34) = CInt(SharedFns.RoundNum(1000 * RptData(15) / adjEnrollment, 0.1))
      RptData(35) = CInt(SharedFns.RoundNum(1000 * RptData(16) / adjEnrollment, 0.1))
      RptData(36) = CInt(SharedFns.RoundNum(1000 * RptData(17) / adjEnrollment, 0.1))
      RptData(37) = CInt(SharedFns.RoundNum(1000 * RptData(18) / adjEnrollment, 0.1))
      RptData(38) = CInt(SharedFns.RoundNum(1000 * RptData(19) / adjEnrollment, 0.1))
      RptData(39) = CInt(SharedFns.RoundNum(1000 * RptData(20) / adjEnrollment, 0.1))
      RptData(40) = CInt(SharedFns.RoundNum(1000 * RptData(6) / adjEnrollment, 0.1))
      ' Puts back the real count, which may be 0, for display.
      adjEnrollment = enrolled
    Catch ex As Exception
      RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptOregon_SecH:CollectData")
    Finally
      RptStuf.DB_Access.CloseDataReader(dr)
    End Try
  End Sub
#End Region
#Region "Data Update"
  ''' <summary>
  ''' Turns the grades seen into text of runs, such as "K - 3, 5". It first builds a 13-character
  ''' T/F string for grades 0 to 12 and then joins runs of T.
  ''' </summary>
  Private Sub UpdateSQLInfo()
    Try
      Dim result As String = "", k As Integer, txt As String = ""
      k = 0 : While k <= 12
        If grds.Contains(k) = True Then
          result &= "T"
        Else : result &= "F"
        End If : k += 1
      End While
      k = 0 : While k <= 12
        ' With grds {0,1,2,3,5}, k=0 writes "K", k=3 ends the run with " - 3", k=4 adds ", " and
        ' k=5, which stands alone, adds "5". Indexing k-1 is safe because txt is always empty when
        ' k is 0.
        If result.Substring(k, 1) = "T" Then
          If txt.Length = 0 Then
            If k = 0 Then txt = "K" Else txt = k.ToString
          Else
            ' Grade 12 is written alone after a gap, and otherwise closes a run with " - 12".
            If k = 12 Then
              If txt.EndsWith(", ") = True Then
                txt &= "12"
              Else : txt &= " - 12" : End If
            Else
              If result.Substring(k + 1, 1) = "T" Then
                If result.Substring(k - 1, 1) = "F" Then txt &= k.ToString
              Else
                If result.Substring(k - 1, 1) = "T" Then
                  If result.Substring(k + 1, 1) = "F" Then
                    txt &= " - " & k.ToString
                  End If
                Else : txt &= k.ToString
                End If
              End If
            End If
          End If
        Else
          If txt.Length > 0 AndAlso txt.EndsWith(", ") = False Then txt &= ", "
        End If : k += 1
      End While
      txt = txt.Trim
      ' Removes the comma left behind by trailing grades that are not served.
      If txt.EndsWith(",") = True Then txt = txt.Substring(0, txt.Length - 1).Trim
      txt_GradesServed.Text = txt
      ' Total and adjusted enrollment both show the count from the query, formatted so that 1234
      ' shows as "1,234".
      txt_Total_Enrollment.Text = adjEnrollment.ToString("###,##0")
      txt_StudsNotCounted.Text = "0"
      txt_AdjustedEnrollment.Text = adjEnrollment.ToString("###,##0")
      txt_NoRecord.Text = noRecs.ToString("###,##0")
    Catch ex As Exception
      RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptOregon_SecH:UpdateSQLInfo")
    End Try
  End Sub
#End Region
End Class
