' Builds one SQL query per report series that counts health-room records per date, then spreads
' those counts over a month grid of 31 integers. Get_Data picks the query by series index. It
' copies the shared tblListOrig table list, reorders it so the driving table comes first, and
' appends the class-level filter sqlStmt. Fill_Data runs the query, drops each date's count into a
' week row and weekday slot, then adds row totals and a grand total. Both read class state:
' tblListOrig, sqlStmt, includeTchrs, firstDOM and lastDOM. Get_Data must size DataPts before
' Fill_Data adds into it.
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports NAS = NAV4_DBAcc.GenDB
Partial Public Class RptMoActivity
	Inherits NABaseRpt

#Region "Helper Functions"
	''' <summary>
	''' populate data points for each day of the month.  DataPts is array of 31,
	''' 0-30 representing Monday-Friday for column data.  DataPts[30] is sum of column data.
	''' </summary>
	''' <param name="sqlStmt">list of tables to join together</param>
	''' <param name="DataPts">array of integers</param>
	''' <remarks></remarks>
	Private Sub Fill_Data(ByVal sqlStmt As String, ByRef DataPts() As Integer)
		' RS starts as Nothing so that the Finally block passes a defined value to CloseDataReader
		' even when Run_SQL_Select throws before assigning it.
		Dim RS As SqlClient.SqlDataReader = Nothing
		Try
			' Each row is read through the aliases dateRec and countRec, which are the two columns
			' every query built by Get_Data selects.
			RS = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlStmt)
			' With no rows, nothing is added and the totals are not computed, so the array keeps
			' what it held on entry; when called from Get_Data, that is all zeros.
			If RS.HasRows = True Then
				Dim tempDay As Date
				' firstDOM is converted with CDate while lastDOM is compared as it stands. Rows
				' outside that inclusive range are skipped, and so are rows whose count is zero or
				' negative.
				Dim firstDay As Date = CDate(Me.firstDOM)
				Dim countRec, thisDay, row, col, sum As Integer
				Dim dow As DayOfWeek
				'					row index for Mon-Fri = (col - 1) * 6, ie Mon: 0, 6, 12 etc.
				Do While RS.Read = True
					countRec = NAS.drInt(RS, "countRec")
					If countRec > 0 Then
						tempDay = NAS.drDat(RS, "dateRec")
						If tempDay >= firstDay AndAlso tempDay <= Me.lastDOM Then
							thisDay = tempDay.Day
							dow = tempDay.DayOfWeek
							'					add counts to DataPts array
							Select Case dow
								' Week rows start every 6 slots (0, 6, 12, 18, 24). A row is
								' picked from fixed day-of-month cut-offs that rise by one for
								' each later weekday, so the row depends only on the weekday and
								' the day number. For example, a Monday the 10th is not below 4
								' but is below 11, so it lands in row 1, slot 6.
								Case DayOfWeek.Monday
									If thisDay < 4 Then
										DataPts(0) += countRec
									ElseIf thisDay < 11 Then
										DataPts(6) += countRec
									ElseIf thisDay < 18 Then
										DataPts(12) += countRec
									ElseIf thisDay < 25 Then
										DataPts(18) += countRec
									Else
										DataPts(24) += countRec
									End If
								Case DayOfWeek.Tuesday
									If thisDay < 5 Then
										DataPts(1) += countRec
									ElseIf thisDay < 12 Then
										DataPts(7) += countRec
									ElseIf thisDay < 19 Then
										DataPts(13) += countRec
									ElseIf thisDay < 26 Then
										DataPts(19) += countRec
									Else
										DataPts(25) += countRec
									End If
								' A Wednesday the 12th fails the test against 6 but passes against
								' 13, so its count goes to slot 8 (row 1, column 2).
								Case DayOfWeek.Wednesday
									If thisDay < 6 Then
										DataPts(2) += countRec
									ElseIf thisDay < 13 Then
										DataPts(8) += countRec
									ElseIf thisDay < 20 Then
										DataPts(14) += countRec
									ElseIf thisDay < 27 Then
										DataPts(20) += countRec
									Else
										DataPts(26) += countRec
									End If
								Case DayOfWeek.Thursday
									If thisDay < 7 Then
										DataPts(3) += countRec
									ElseIf thisDay < 14 Then
										DataPts(9) += countRec
									ElseIf thisDay < 21 Then
										DataPts(15) += countRec
									ElseIf thisDay < 28 Then
										DataPts(21) += countRec
									Else
										DataPts(27) += countRec
									End If
								Case DayOfWeek.Friday
									If thisDay < 8 Then
										DataPts(4) += countRec
									ElseIf thisDay < 15 Then
										DataPts(10) += countRec
									ElseIf thisDay < 22 Then
										DataPts(16) += countRec
									ElseIf thisDay < 29 Then
										DataPts(22) += countRec
									Else
										DataPts(28) += countRec
									End If
								' Saturday and Sunday both land here, in the sixth slot of each
								' row (5, 11, 17, 23, 29). That is the same slot that later
								' receives the row's weekday total. The cut-offs 3, 10, 17 and 24
								' put days 1 and 2 in row 0.
								Case Else
									If thisDay < 3 Then
										DataPts(5) += countRec
									ElseIf thisDay < 10 Then
										DataPts(11) += countRec
									ElseIf thisDay < 17 Then
										DataPts(17) += countRec
									ElseIf thisDay < 24 Then
										DataPts(23) += countRec
									Else
										DataPts(29) += countRec
									End If
							End Select
						End If
					End If
				Loop
				' Totals are computed once, after every row is read. For each row the five weekday
				' slots are added into slot row+5, on top of any weekend counts already there, and
				' the row totals are summed.
				sum = 0
				' Row indexes step 0, 6, 12, 18, 24; for row 6, slots 6 to 10 are added into slot
				' 11.
				For row = 0 To 24 Step 6
					For col = 0 To 4
						DataPts(row + 5) += DataPts(row + col)
					Next
					sum += DataPts(row + 5)
				Next
				' DataPts(30) is assigned rather than added to, so it holds only the sum of the
				' five row slots.
				DataPts(30) = sum
			End If
		Catch ex As Exception
			' A failure part way through the loop leaves the counts already added and skips the
			' totals. The error is only logged, and only when naTrace is set, so the caller gets
			' no signal.
			If naTrace Then Logit.LogMulti("RptMoActivity.Fill_Data: Error - " & ex.Message)
		Finally
			' Runs on success and on failure alike, so the reader always goes back to DB_Access
			' for closing.
			DB_Access.CloseDataReader(RS)
		End Try
	End Sub
	''' <summary>
	''' create the SQL statement to extract the data
	''' </summary>
	''' <param name="index">index of series data</param>
	''' <param name="DataPts">array of data to fill</param>
	''' <remarks></remarks>
	Private Sub Get_Data(ByVal index As Integer, ByRef DataPts() As Integer)
		' sqlStmtTch is reused: in series 0 it holds the teacher copy of the query, and in the
		' screening and notice series it holds the rewritten filter.
		Dim sqlStmtTch, sRetVal, tblVLog, tblVM, medClause As String
		sRetVal = ""
		' DataPts is ByRef, so ReDim hands the caller a new 31-element array (0 to 30) of zeros.
		' Series therefore never accumulate into each other, and skipped series report all zeros.
		ReDim DataPts(30)
		Dim tblListNew As New Collections.ObjectModel.Collection(Of String)
		Dim x As Integer
		' save a copy of the original collection
		For x = 0 To Me.tblListOrig.Count - 1
			tblListNew.Add(Me.tblListOrig(x))
		Next
		' The same medication codes are excluded by series 1 and required by series 12, so those
		' two series split visit medications on this list.
		medClause = "'Catheterization', 'G tube feeding', 'Random blood sugar', 'Peak flow',"
		medClause &= " 'Check ketones', 'Blood sugar check', 'Blood pressure check'"
		' Every query built below returns dateRec and countRec, grouped by date, which is the
		' shape Fill_Data reads.
		Select Case index
			Case 0 ' Health Room visits
				' The driving table is moved or inserted at position 0, so it is first in the list
				' handed to Bld_JoinClause; every case repeats this pattern.
				If tblListNew.Contains("Visit_Log") = True Then
					tblListNew.Remove("Visit_Log")
					tblListNew.Insert(0, "Visit_Log")
				Else
					tblListNew.Insert(0, "Visit_Log")
				End If
				' vwHighest_Revno is added only when absent, so it never appears twice in the
				' list.
				If tblListNew.Contains("vwHighest_Revno") = False Then tblListNew.Add("vwHighest_Revno")
				' Each From clause turns every Left Join from Bld_JoinClause into an Inner Join. A
				' visit is counted only when it has a matching row in every listed table.
				tblVLog = Table_Abbr("Visit_Log")
				' select
				sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where (Not (" & tblVLog & ".Student_Explanation Like '%Field Trip%'"
				' A visit is excluded only when its explanation mentions a field trip and its
				' Time_Out is 1200; either condition alone keeps the visit.
				sRetVal += " And " & tblVLog & ".Time_Out = 1200))"
				sRetVal += " And " & tblVLog & ".Time_In Between 1 And 2400"
				sRetVal += " And " & tblVLog & ".Visit_Type <>'Admin'"
				' sqlStmt is the class-level filter; an empty one adds nothing, otherwise it is
				' joined with And.
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' order by
				If includeTchrs = True Then
					' The teacher query is a text copy of the student query with the Students join
					' and key comparison swapped. It changes only if the built text literally
					' contains 'Join Students' and 'VL.Student_Key = Std.Student_Key'.
					sqlStmtTch = sRetVal.Replace("Join Students", "Join Teachers").Replace("VL.Student_Key = Std.Student_Key", "VL.Student_Key = Std.Teacher_Key")
					' Union All keeps a student row and a teacher row for the same date as
					' separate rows, and Fill_Data adds both into the same slot.
					sRetVal += " Union All " & sqlStmtTch
				End If
				' Order By is appended after the union, so it sorts the combined result.
				sRetVal += " Order By " & tblVLog & ".Visit_Date"
			Case 1 ' Health Room visits with med
				If tblListNew.Contains("Visit_Log") = True Then
					tblListNew.Remove("Visit_Log")
					tblListNew.Insert(0, "Visit_Log")
				Else
					tblListNew.Insert(0, "Visit_Log")
				End If
				If tblListNew.Contains("vwHighest_Revno") = False Then tblListNew.Add("vwHighest_Revno")
				If tblListNew.Contains("Visit_Meds") = False Then tblListNew.Add("Visit_Meds")
				tblVLog = Table_Abbr("Visit_Log")
				tblVM = Table_Abbr("Visit_Meds")
				' select
				sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVM & ".Med_Key > 0"
				' Only medication rows with a positive key and time are counted, minus the codes
				' in medClause. Count runs over joined Visit_Meds rows, so a visit with two such
				' medications counts twice.
				sRetVal += " And " & tblVM & ".Med_Time > 0"
				' add code to exclude above meds
				sRetVal += " And " & tblVM & ".Med_Key Not IN("
				sRetVal += "Select Med_Key From MedsList Where Med_Code IN(" & medClause & "))"
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' order by
				sRetVal += " Order By " & tblVLog & ".Visit_Date"
			' Series 2, 3, 4 and 30 share one query that differs only in the Interventions phrase
			' matched; the leading % lets the phrase appear anywhere in the text.
			Case 2, 3, 4, 30 ' accident, head injury, sent home, note to parent
				If tblListNew.Contains("Visit_Log") = True Then
					tblListNew.Remove("Visit_Log")
					tblListNew.Insert(0, "Visit_Log")
				Else
					tblListNew.Insert(0, "Visit_Log")
				End If
				If tblListNew.Contains("vwHighest_Revno") = False Then tblListNew.Add("vwHighest_Revno")
				If tblListNew.Contains("Visit_Meds") = False Then tblListNew.Add("Visit_Meds")
				tblVLog = Table_Abbr("Visit_Log")
				tblVM = Table_Abbr("Visit_Meds")
				' select
				sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVM & ".Interventions Like '%"
				Select Case index
					Case 2 ' accident
						sRetVal += "Incident Report%'"
					Case 3 ' head injury
						sRetVal += "Head Injury%'"
					Case 4 ' sent home
						sRetVal += "Sent Home%'"
					Case 30 ' notes to parent
						sRetVal += "Note to Parent%'"
				End Select
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' order by
				If includeTchrs = True Then
					' When includeTchrs is set, sRetVal is reassigned on the next lines, so the
					' statement returned is the single query built after StudentsWithTeachers
					' leaves the join.
					sRetVal += " Union "
					tblListNew.Remove("StudentsWithTeachers")
					' select
					sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
					' from
					sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
					' where
					sRetVal += " Where " & tblVM & ".Interventions Like '%"
					Select Case index
						Case 2 ' accident
							sRetVal += "Incident Report%'"
						Case 3 ' head injury
							sRetVal += "Head Injury%'"
						Case 4 ' sent home
							sRetVal += "Sent Home%'"
						Case 30 ' notes to parent
							sRetVal += "Note to Parent%'"
					End Select
					' Once StudentsWithTeachers is out of the join, the filter's SWT.School_No is
					' rewritten to the Visit_Log column.
					If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt.Replace("SWT.School_No", tblVLog & ".School_No")
					' group by
					sRetVal += " Group By " & tblVLog & ".Visit_Date"
				End If
				sRetVal += " Order By " & tblVLog & ".Visit_Date"
			' These five series count visits whose Visit_Type equals one fixed label chosen by
			' index.
			Case 6, 7, 10, 13, 14
				If tblListNew.Contains("Visit_Log") = True Then
					tblListNew.Remove("Visit_Log")
					tblListNew.Insert(0, "Visit_Log")
				Else
					tblListNew.Insert(0, "Visit_Log")
				End If
				If tblListNew.Contains("vwHighest_Revno") = False Then tblListNew.Add("vwHighest_Revno")
				tblVLog = Table_Abbr("Visit_Log")
				' select
				sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVLog & ".Visit_Type = '"
				Select Case index
					Case 6
						sRetVal += "Conference'"
					Case 7
						sRetVal += "Phone'"
					Case 10
						sRetVal += "Pregnancy'"
					Case 13
						sRetVal += "Class Instr'"
					Case 14
						sRetVal += "Spcl Ed Ref'"
				End Select
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' order by
				sRetVal += " Order By " & tblVLog & ".Visit_Date"
			Case 9 ' blood pressure
				If tblListNew.Contains("Visit_Log") = True Then
					tblListNew.Remove("Visit_Log")
					tblListNew.Insert(0, "Visit_Log")
				Else
					tblListNew.Insert(0, "Visit_Log")
				End If
				If tblListNew.Contains("vwHighest_Revno") = False Then tblListNew.Add("vwHighest_Revno")
				If tblListNew.Contains("Visit_Special") = False Then tblListNew.Add("Visit_Special")
				tblVLog = Table_Abbr("Visit_Log")
				' Here tblVM holds the Visit_Special abbreviation, not Visit_Meds.
				tblVM = Table_Abbr("Visit_Special")
				' select
				sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVM & ".Visit_Type = 'Blood Pressure'"
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' order by
				If includeTchrs = True Then
					' As in series 2 to 4, the assignment below replaces the text built so far.
					sRetVal += " Union "
					tblListNew.Remove("StudentsWithTeachers")
					' select
					sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
					' from
					sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
					' where
					sRetVal += " Where " & tblVM & ".Visit_Type = 'Blood Pressure'"
					If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt.Replace("SWT.School_No", tblVLog & ".School_No")
					' group by
					sRetVal += " Group By " & tblVLog & ".Visit_Date"
				End If
				sRetVal += " Order By " & tblVLog & ".Visit_Date"
			' Series 11 joins two parts with Union All: visit interventions marked Referred, then
			' screenings whose Referred flag is nonzero.
			Case 11 ' referrals from visits and screenings
				If tblListNew.Contains("Visit_Log") = True Then
					tblListNew.Remove("Visit_Log")
					tblListNew.Insert(0, "Visit_Log")
				Else
					tblListNew.Insert(0, "Visit_Log")
				End If
				If tblListNew.Contains("vwHighest_Revno") = False Then tblListNew.Add("vwHighest_Revno")
				If tblListNew.Contains("Visit_Meds") = False Then tblListNew.Add("Visit_Meds")
				tblVLog = Table_Abbr("Visit_Log")
				tblVM = Table_Abbr("Visit_Meds")
				' select
				sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVM & ".Interventions Like '%Referred%'"
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' add union
				sRetVal += " UNION ALL "
				' add referrals from screenings
				tblListNew = New Collections.ObjectModel.Collection(Of String)
				' The list is rebuilt from tblListOrig because the visit part moved Visit_Log and
				' added tables that the screening part must not join.
				For x = 0 To Me.tblListOrig.Count - 1
					tblListNew.Add(Me.tblListOrig(x))
				Next
				If tblListNew.Contains("Screenings") = True Then
					tblListNew.Remove("Screenings")
					tblListNew.Insert(0, "Screenings")
				Else
					tblListNew.Insert(0, "Screenings")
				End If
				tblVLog = Table_Abbr("Screenings")
				tblVM = Table_Abbr("Visit_Log")
				' The visit date filter is rewritten onto Screening_Date. If nothing left in the
				' filter refers to Visit_Log, that table is dropped from the join, so screenings
				' without a visit still count.
				sqlStmtTch = sqlStmt.Replace((tblVM & ".Visit_Date"), (tblVLog & ".Screening_Date"))
				If sqlStmtTch.Length > 0 AndAlso sqlStmtTch.Contains(tblVM & ".") = False Then ' visit criteria on the screening date
					tblListNew.Remove("Visit_Log")
				End If
				' select
				sRetVal += "Select " & tblVLog & ".Screening_Date as dateRec, Count(Distinct Cast("
				' Count Distinct runs over the student key joined to the date text. Style 112
				' gives yyyymmdd and varchar(6) keeps the first six characters, so within each
				' date group each student counts once.
				sRetVal += tblVLog & ".Student_Key as varchar(9)) + Convert(varchar(6), "
				sRetVal += tblVLog & ".Screening_Date, 112)) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where (Not " & tblVLog & ".Referred = 0)"
				If sqlStmtTch.Length > 0 Then sRetVal += " And " & sqlStmtTch
				' group by
				sRetVal += " Group By " & tblVLog & ".Screening_Date"
				' Ordering by the alias dateRec covers both parts, whose date columns have
				' different names.
				sRetVal += " Order By dateRec"
			Case 12 ' Meds Given
				If tblListNew.Contains("Visit_Log") = True Then
					tblListNew.Remove("Visit_Log")
					tblListNew.Insert(0, "Visit_Log")
				Else
					tblListNew.Insert(0, "Visit_Log")
				End If
				If tblListNew.Contains("vwHighest_Revno") = False Then tblListNew.Add("vwHighest_Revno")
				If tblListNew.Contains("Visit_Meds") = False Then tblListNew.Add("Visit_Meds")
				tblVLog = Table_Abbr("Visit_Log")
				tblVM = Table_Abbr("Visit_Meds")
				' select
				sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVM & ".Med_Key IN("
				sRetVal += "Select Med_Key From MedsList Where Med_Code IN(" & medClause & "))"
				' In series 12 the SWT.School_No rewrite is applied to every part, including parts
				' that still join StudentsWithTeachers.
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt.Replace("SWT.School_No", tblVLog & ".School_No")
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' union
				If includeTchrs = True Then
					' Plain Union, unlike Union All, merges rows that match in both date and count
					' across the parts.
					sRetVal += " Union "
					' This removal persists, so when includeTchrs is set the procedures part below
					' also runs without StudentsWithTeachers.
					tblListNew.Remove("StudentsWithTeachers")
					sRetVal += "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
					sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
					sRetVal += " Where " & tblVM & ".Med_Key IN("
					sRetVal += "Select Med_Key From MedsList Where Med_Code IN(" & medClause & "))"
					If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt.Replace("SWT.School_No", tblVLog & ".School_No")
					sRetVal += " Group By " & tblVLog & ".Visit_Date"
				End If
				sRetVal += " Union "
				' Visit_Meds is dropped and Visit_Procs added, so the second half counts procedure
				' rows with a positive number and start time.
				tblListNew.Remove("Visit_Meds")
				If tblListNew.Contains("Visit_Procs") = False Then tblListNew.Add("Visit_Procs")
				Dim tblVP As String = Table_Abbr("Visit_Procs")
				' select
				sRetVal += "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVP & ".Proc_No > 0 And " & tblVP & ".Proc_Start > 0"
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt.Replace("SWT.School_No", tblVLog & ".School_No")
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' union
				If includeTchrs = True Then
					sRetVal += " Union "
					tblListNew.Remove("StudentsWithTeachers")
					sRetVal += "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
					sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
					sRetVal += " Where " & tblVP & ".Proc_No > 0 And " & tblVP & ".Proc_Start > 0"
					If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt.Replace("SWT.School_No", tblVLog & ".School_No")
					sRetVal += " Group By " & tblVLog & ".Visit_Date"
				End If
				sRetVal += " Order By " & tblVLog & ".Visit_Date"
			' Series 17 to 22 match a condition phrase anywhere in Visit_Log.Notes.
			Case 17, 18, 19, 20, 21, 22
				If tblListNew.Contains("Visit_Log") = True Then
					tblListNew.Remove("Visit_Log")
					tblListNew.Insert(0, "Visit_Log")
				Else
					tblListNew.Insert(0, "Visit_Log")
				End If
				If tblListNew.Contains("vwHighest_Revno") = False Then tblListNew.Add("vwHighest_Revno")
				tblVLog = Table_Abbr("Visit_Log")
				' select
				sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVLog & ".Notes Like '%"
				Select Case index
					Case 17
						sRetVal += "Chicken Pox%'"
					Case 18
						sRetVal += "Conjunctivitis%'"
					Case 19
						sRetVal += "Impetigo%'"
					Case 20
						sRetVal += "Head lice, found%'"
					Case 21
						sRetVal += "Scabies%'"
					Case 22
						sRetVal += "Flu Like%'"
				End Select
				If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt
				' group by
				sRetVal += " Group By " & tblVLog & ".Visit_Date"
				' order by
				If includeTchrs = True Then
					' The reassignment below discards the text built so far, as in series 2 to 4.
					sRetVal += " Union "
					tblListNew.Remove("StudentsWithTeachers")
					' select
					sRetVal = "Select " & tblVLog & ".Visit_Date as dateRec, Count(" & tblVLog & ".Visit_Date) as countRec"
					' from
					sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
					' where
					sRetVal += " Where " & tblVLog & ".Notes Like '%"
					Select Case index
						Case 17
							sRetVal += "Chicken Pox%'"
						Case 18
							sRetVal += "Conjunctivitis%'"
						Case 19
							sRetVal += "Impetigo%'"
						Case 20
							sRetVal += "Head lice, found%'"
						Case 21
							sRetVal += "Scabies%'"
						Case 22
							sRetVal += "Flu Like%'"
					End Select
					If sqlStmt.Length > 0 Then sRetVal += " And " & sqlStmt.Replace("SWT.School_No", tblVLog & ".School_No")
					' group by
					sRetVal += " Group By " & tblVLog & ".Visit_Date"
				End If
				sRetVal += " Order By " & tblVLog & ".Visit_Date"
			' The screening series count distinct students per screening date for one
			' Screening_Type chosen by index.
			Case 24, 25, 26, 27, 28 ' screenings
				If tblListNew.Contains("Screenings") = True Then
					tblListNew.Remove("Screenings")
					tblListNew.Insert(0, "Screenings")
				Else
					tblListNew.Insert(0, "Screenings")
				End If
				tblVLog = Table_Abbr("Screenings")
				tblVM = Table_Abbr("Visit_Log")
				' The filter is moved from visits to screenings: dates go to Screening_Date and
				' school numbers to the Students table. The Admin exclusion is removed only where
				' it appears with exactly this text.
				sqlStmtTch = sqlStmt.Replace((tblVM & ".Visit_Date"), (tblVLog & ".Screening_Date"))
				sqlStmtTch = sqlStmtTch.Replace((tblVM & ".School_No"), (Table_Abbr("Students") & ".School_No"))
				sqlStmtTch = sqlStmtTch.Replace("And VL.Visit_Type <> 'Admin'", "")
				' If the rewritten filter no longer refers to Visit_Log, the table is removed from
				' the join.
				If sqlStmtTch.Length > 0 AndAlso sqlStmtTch.Contains(tblVM & ".") = False Then ' visit criteria on the screening date
					tblListNew.Remove("Visit_Log")
				End If
				' select
				sRetVal = "Select " & tblVLog & ".Screening_Date as dateRec, Count(Distinct Cast("
				sRetVal += tblVLog & ".Student_Key as varchar(9)) + Convert(varchar(6), "
				sRetVal += tblVLog & ".Screening_Date, 112)) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				sRetVal += " Where " & tblVLog & ".Screening_Type = '"
				Select Case index
					Case 24
						sRetVal += "Vision'"
					Case 25
						sRetVal += "Hearing'"
					Case 26
						sRetVal += "Spinal'"
					Case 27
						sRetVal += "Acanthosis'"
					Case 28
						sRetVal += "Dental'"
				End Select
				If sqlStmtTch.Length > 0 Then sRetVal += " And " & sqlStmtTch
				' group by
				sRetVal += " Group By " & tblVLog & ".Screening_Date"
				' order by
				sRetVal += " Order By " & tblVLog & ".Screening_Date"
			' Series 31 counts distinct students per notice date from ImmunNotice, with the filter
			' rewritten as for the screening series.
			Case 31 ' immunization and screenings
				If tblListNew.Contains("ImmunNotice") = True Then
					tblListNew.Remove("ImmunNotice")
					tblListNew.Insert(0, "ImmunNotice")
				Else
					tblListNew.Insert(0, "ImmunNotice")
				End If
				tblVLog = Table_Abbr("ImmunNotice")
				tblVM = Table_Abbr("Visit_Log")
				sqlStmtTch = sqlStmt.Replace((tblVM & ".Visit_Date"), (tblVLog & ".Notice_Date"))
				sqlStmtTch = sqlStmtTch.Replace((tblVM & ".School_No"), (Table_Abbr("Students") & ".School_No"))
				sqlStmtTch = sqlStmtTch.Replace("And VL.Visit_Type <> 'Admin'", "")
				If sqlStmtTch.Length > 0 AndAlso sqlStmtTch.Contains(tblVM & ".") = False Then ' visit criteria on the screening date
					tblListNew.Remove("Visit_Log")
				End If
				' select
				sRetVal = "Select " & tblVLog & ".Notice_Date as dateRec, Count(Distinct Cast("
				sRetVal += tblVLog & ".Student_Key as varchar(9)) + Convert(varchar(6), "
				sRetVal += tblVLog & ".Notice_Date, 112)) as countRec"
				' from
				sRetVal += " From " & Bld_JoinClause(tblListNew).Replace("Left Join", "Inner Join")
				' where
				If sqlStmtTch.Length > 0 Then
					sRetVal += " Where " & sqlStmtTch & " And "
				Else
					sRetVal += " Where "
				End If
				' Notices whose Immunizations text starts with an asterisk are excluded; in SQL
				' Server Like, * is an ordinary character.
				sRetVal += tblVLog & ".Immunizations Not Like '*%'"
				' group by
				sRetVal += " Group By " & tblVLog & ".Notice_Date"
				' order by
				sRetVal += " Order By " & tblVLog & ".Notice_Date"
			' These indexes return before Fill_Data, leaving the zeros set by ReDim. An index that
			' matches no case reaches Fill_Data with an empty statement.
			Case 5, 8, 15, 16, 23, 29 ' don't execute the sql statement
				Exit Sub
		End Select
		' Fill_Data adds into the array sized above, so it must run after the ReDim.
		Me.Fill_Data(sRetVal, DataPts)
	End Sub
#End Region

End Class
