Option Compare Text

Imports NAV4_DBAcc

Public Class RptMedicaidLstVeltazo

	Dim rptData As List(Of String)

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub RptMedicaidLstVeltazo_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
		Dim curSQL As String
		Dim FmtDate As String, DateClause As String
		Dim tblVM As String, curVisits As String = ""
		Dim curDate As Date
		Dim DoneDates As List(Of Date)
		Dim DateTypes() As String
		Dim tIDX As Integer, rIDX As Integer, sIDX() As Integer
		Dim dr As SqlClient.SqlDataReader = Nothing

		Try
			rptData = New List(Of String)
			DoneDates = New List(Of Date)
			ReDim DateTypes(99)
			tIDX = -1

			' Move StudentsWithTeachers to the top of the table list, so the WHERE clause contains the correct list of team member subqueries.
			If ReportData.TableList.Contains("StudentsWithTeachers") Then
				ReportData.TableList.Remove("StudentsWithTeachers")
				ReportData.TableList.Insert(0, "StudentsWithTeachers")
			End If
			If ReportData.TableList.Contains("MedGeneral") Then
				ReportData.TableList.Remove("MedGeneral")
				ReportData.TableList.Insert(0, "MedGeneral")
			End If

			' Make sure Visit_Meds and Visit_Log are the first two tables in the tableset list so 
			' they appear first in the joinClause. It is required to reference Visit_Log and not MedGeneral
			If ReportData.TableList.Contains("Visit_Meds") Then
				ReportData.TableList.Remove("Visit_Meds")
			End If
			' Visit_Log is inserted after Visit_Meds, so Visit_Log ends up first and Visit_Meds
			' second.
			ReportData.TableList.Insert(0, "Visit_Meds")
			If ReportData.TableList.Contains("Visit_Log") Then
				ReportData.TableList.Remove("Visit_Log")
			End If
			ReportData.TableList.Insert(0, "Visit_Log")

			' Get the pre-built WHERE clause for tables in the table list
			DateClause = Share_Rpts.Table_Abbr("Visit_Log")
			FmtDate = DateClause & "." & Tag.ToString()

			' When called from ViewStudent/Agency, the whereclause will be set by sql_stmt_get(), 
			' When called from RenneFen, the where clause is supplied by reportDialog (GetSortInfo)
			' If the WhereClause is blank (RenneFen), then use the date range supplied by reportDialog
			If SQL_Stmt_Get(ReportData).Length > 0 Then
				' The stored clause starts with "Where ", which is stripped so it can be ANDed
				' onto the date condition.
				FmtDate = FmtDate & " And " & SQL_Stmt_Get(ReportData).Replace("Where ", "")
			End If

			' Get a list of the big Med_Pass dates to enforce unique dates
			' Don't include dates that indicate the staffer wasn't working
			curSQL = "Select Distinct " & DateClause & ".Visit_Date, "
			curSQL &= DateClause & ".Visit_No"
			curSQL &= " From " & Bld_JoinClause(ReportData.TableList)
			curSQL &= " Where " & FmtDate
			tblVM = Table_Abbr("Visit_Meds")
			curSQL &= " And " & tblVM & ".Med_Key > 0"
			curSQL &= " And " & tblVM & ".Med_Time > 0"

			If NA_Globals.IsAdministrator = False Then
				curSQL = curSQL & " And " & tblVM & ".Administer_By = " & GenDB.Prep_Fld(NA_Globals.NursesInitials)
			End If
			curSQL &= " Order By " & DateClause & ".Visit_Date"

			Try
				dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, curSQL)
				If dr.HasRows = True Then
					While dr.Read
						curDate = GenDB.drDat(dr, "Visit_Date", #1/1/1900#)
						' Null dates read as 1/1/1900, so any date on or before 1/3/1970 is
						' treated as missing and the row is skipped.
						If curDate > #1/3/1970# Then
							If DoneDates.Contains(curDate) Then
								' Rows come ordered by Visit_Date, so a repeated date always
								' belongs to the last entry added; its units string is the last
								' element and gets one more count per visit.
								rIDX = rptData.Count - 1
								rptData(rIDX) = (1 + CInt(rptData(rIDX))).ToString
							Else
								DoneDates.Add(curDate)
								rptData.Add(curDate.ToString("MM/dd/yy"))
								rptData.Add("M") : rptData.Add("1")
								tIDX += 1
								If tIDX >= DateTypes.Length Then ReDim Preserve DateTypes(tIDX + 20)
								DateTypes(tIDX) = curDate.ToString("yyyyMMdd") & "M"
							End If
							' Visit numbers already counted as med-pass visits are collected here
							' so the second query can exclude them from the nurse-visit count.
							If curVisits.Length > 0 Then curVisits &= ", "
							curVisits &= GenDB.drShrt(dr, "Visit_No", -1S).ToString
						End If
					End While
				End If
			Catch ex As Exception
				Err_Hndler(ex, ReportData.UserCancelled, "RptMedicaidLstVeltazo:Reportstart(0)")
				Exit Sub
			Finally
				DB_Access.CloseDataReader(dr)
			End Try

			' Now look for staffing summary records and add the qualifying dates
			curSQL = "Select Distinct " & DateClause & ".Visit_Date, " & DateClause & ".Time_In, " & DateClause & ".Time_Out"
			curSQL &= " From " & Bld_JoinClause(ReportData.TableList)
			curSQL &= " Where " & FmtDate
			curSQL &= " And " & DateClause & ".Notes Like '%billable%'"
			If curVisits.Length > 0 Then
				curSQL &= " And " & DateClause & ".Visit_No Not IN(" & curVisits & ")"
			End If

			If NA_Globals.IsAdministrator = False Then
				curSQL = curSQL & " And " & DateClause & ".Admitted_By = " & GenDB.Prep_Fld(NA_Globals.NursesInitials)
			End If
			curSQL &= " Order by " & DateClause & ".Visit_Date"

			Try
				Dim TI As Short, [TO] As Short
				dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, curSQL)
				If dr.HasRows = True Then
					Dim Mins As Integer = 0

					While dr.Read
						TI = GenDB.drShrt(dr, "Time_In", 0S)
						[TO] = GenDB.drShrt(dr, "Time_Out", 0S)
						If TI > 0S AndAlso TI < 2400S AndAlso [TO] > 0S AndAlso [TO] < 2400S Then
							curDate = GenDB.drDat(dr, "Visit_Date", #1/1/1900#)
							If curDate > #1/3/1970# Then
								' Rows are ordered by date, so a matching last key means another
								' visit on the same day. Its minutes are added and the total is
								' re-rounded, e.g. 20 + 25 = 45 min gives 3 units.
								If tIDX > -1 AndAlso tIDX < DateTypes.Length AndAlso
								   DateTypes(tIDX) = curDate.ToString("yyyyMMdd") & "I" Then
									Mins += Elapsed_Time(TI, [TO])
									' Rounds to the nearest 15-minute unit, with 8 or more
									' leftover minutes rounding up: 22 min gives 1 unit, 23 min
									' gives 2.
									rIDX = Mins \ 15 + CInt(IIf((Mins Mod 15) < 8, 0, 1))
									' rptData holds three strings per entry in step with
									' DateTypes, so entry tIDX's units are at tIDX * 3 + 2.
									rptData(tIDX * 3 + 2) = rIDX.ToString
								Else
									rptData.Add(curDate.ToString("MM/dd/yy"))
									rptData.Add("I")
									Mins = Elapsed_Time(TI, [TO])
									rIDX = Mins \ 15 + CInt(IIf((Mins Mod 15) < 8, 0, 1))
									rptData.Add(rIDX.ToString)
									tIDX += 1
									If tIDX >= DateTypes.Length Then ReDim Preserve DateTypes(tIDX + 20)
									DateTypes(tIDX) = curDate.ToString("yyyyMMdd") & "I"
								End If
							End If
						End If
					End While
				End If
			Catch ex As Exception
				Err_Hndler(ex, ReportData.UserCancelled, "RptMedicaidLstVeltazo:Reportstart(1)")
				Exit Sub
			Finally
				DB_Access.CloseDataReader(dr)
			End Try

			If naTrace Then Logit.LogMulti("RptMedicaidLstVeltazo:ReportStart - Count=" & (tIDX + 1).ToString)
			If tIDX = -1 Then
				Me.Cancel() : Exit Sub
			End If

			RecordCount = tIDX + 1
			' Sort the list by date/type, and purge entries with "0" units
			ReDim Preserve DateTypes(tIDX)
			ReDim sIDX(tIDX)
			SharedFns.Sort_strs(DateTypes, sIDX)
			Dim raw As New List(Of String)
			For X As Integer = 0 To tIDX
				rIDX = sIDX(X) * 3
				' Units are compared as text; rows with "0" units are dropped and RecordCount is
				' lowered to match.
				If rptData(rIDX + 2) > "0" Then
					raw.Add(rptData(rIDX))
					raw.Add(rptData(rIDX + 1))
					raw.Add(rptData(rIDX + 2))
				Else
					RecordCount = RecordCount - 1
				End If
			Next
			rptData = raw

		Catch ex As Exception
			Err_Hndler(ex, ReportData.UserCancelled, "RptMedicaidLstVeltazo:Reportstart(2)")
		End Try
	End Sub

	Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
		Dim Element As Integer

		Try
			Element = CurrentIndex * 3
			If (Element + 2) < rptData.Count Then
				txt_Date.Text = rptData(Element)
				txt_Code.Text = rptData(Element + 1)
				txt_Units.Text = rptData(Element + 2)
			End If
		Catch ex As Exception
			Err_Hndler(ex, ReportData.UserCancelled, "RptMedicaidLstVeltazo:Detail")
		End Try
	End Sub
End Class
