' Builds an in-memory summary of visits for each school and day, then prints it one record per
' detail pass, with a totals row after each school. DataInitialize reads visit rows and
' accumulates them into SumryData as fixed seven-integer records. It calls SchlSumry at each
' school change and then fills in student counts. Detail_Format walks those records by the index
' curItem. The data source bound at the end only drives the detail events, and the printed values
' all come from SumryData.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports GrapeCity.ActiveReports.Document.Section
Imports NAV4_DBAcc
Imports DorvaLor.RptStuf

Public Class RptCntsVisits
	Inherits NABaseRpt

	''' <summary>
	''' Each record has seven slots: school, student count, date as yyyyMMdd (0 on a totals record),
	''' visit count, visits with a procedure, visits with a dosing medication, and summed visit
	''' time.
	''' </summary>
	Private SumryData As List(Of Integer)
    Private dbtyp As Int16 = NA_Globals.DBType
	''' <summary>
	''' Starts at -1 because Detail_Format increments it before using it as a record index.
	''' </summary>
	Private curItem As Int32 = -1
	''' <summary>
	''' School of the last printed record, used by Detail_Format to detect a school break.
	''' </summary>
	Private curSchl As Int32 = -1

	Private Sub RptCntsVisits_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart

		ShowRecordCount = False
		' Resetting here keeps a rerun from appending to the previous run's records and indexes.
		SumryData = New List(Of Integer)
		curItem = -1
		curSchl = -1
		Me.PageSettings.Orientation = PageOrientation.Portrait
		Me.PrintWidth = 7.5
	End Sub

	Private Sub RptCntsVisits_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize

		Dim sql As String
		Dim schl As Int32
		Dim prv As String
		Dim rowKey As String
		Dim prvstdnt As String
		Dim cnt As Int32

		Dim schlLst As List(Of Integer)
		Dim dateNum As Int32
		Dim curPos As Int32
		Dim curSumry As Int32
		Dim stdnt_key As Integer
		Dim visit_no As Int16
		Dim sfxDate As Date

		Dim tin As Int32
		Dim tout As Int32
		Dim vis_tm As Int32
		Dim loadCnt As Int32

		Dim ix As Int32
        Dim rdr As SqlDataReader = Nothing

        Try
			schlLst = New List(Of Integer)
			Dim med As New Visit_Meds
			Dim Proc As New Visit_Procs

			prv = "00099998877"
			prvstdnt = "0000000001111"
			curSumry = 0

			sql = ReportData.GetSQLStatement(1)

			Do_Events()
			rdr = DB_Access.Run_SQL_Select(NA_Globals.DBType, sql, CommandType.Text, 300)

			If rdr.HasRows Then

				Do While rdr.Read()
					cnt += 1
					ReportData.callingForm.Progress = cnt
					schl = GenDB.drShrt(rdr, "School_No")

					' Reached next school - Summarize data for last school
					If Not schlLst.Contains(schl) Then
						' The sentinel in prv means no row has been read yet, so the first school
						' does not trigger a summary.
						If prv <> "00099998877" Then
							SchlSumry(schlLst(schlLst.Count - 1))
						End If
						' The membership test assumes the query returns each school's rows
						' together, because the totals are always taken for the last school added
						' to schlLst.
						schlLst.Add(schl)
					End If

					sfxDate = GenDB.drDat(rdr, "Visit_Date")
					sql = sfxDate.ToString("yyyyMMdd")
					dateNum = CInt(sql)
					' The key is the three-digit school plus the eight-digit date, so school 7
					' gives "007" followed by yyyyMMdd. A new record starts whenever this pair
					' changes.
					rowKey = schl.ToString("000") & sql

					If prv <> rowKey Then
						prv = rowKey
						' curSumry holds the start index of the current record, so slot n is at
						' curSumry + n.
						curSumry = SumryData.Count
						SumryData.Add(schl)
						SumryData.Add(0)
						SumryData.Add(dateNum)
						SumryData.Add(0)
						SumryData.Add(0)
						SumryData.Add(0)
						SumryData.Add(0)
					End If

					stdnt_key = GenDB.drInt(rdr, "Student_Key")
					visit_no = GenDB.drShrt(rdr, "Visit_No")
					' Consecutive rows with the same student and visit number count as one visit,
					' so duplicated rows add nothing more.
					rowKey = stdnt_key.ToString & "-" & visit_no.ToString
					If prvstdnt <> rowKey Then
						SumryData(curSumry + 3) += 1
						tin = GenDB.drShrt(rdr, "Time_In")
						tout = GenDB.drShrt(rdr, "Time_Out")

						vis_tm = Share_Rpts.Elapsed_Time(tin, tout)
						' An elapsed time under 1 is raised to 1, so every visit adds at least one
						' unit of time.
						If vis_tm < 1 Then
							vis_tm = 1
						End If
						SumryData(curSumry + 6) += vis_tm

                        med.Clear()
                        Do_Events()
                        loadCnt = med.Get_Meds(stdnt_key, visit_no)
                        If loadCnt > 0 Then
                            ' A visit counts toward slot 5 only if at least one loaded medication
                            ' has a positive Med_Key.
                            Dim dosing As Boolean = False
                            For ix = 0 To med.Count - 1
                                If med(ix).Med_Key > 0 Then
                                    dosing = True
                                    Exit For
                                End If
                            Next
                            If dosing Then
                                SumryData(curSumry + 5) += 1
                            End If
                        End If

                        Proc.Clear()
                        Do_Events()
                        loadCnt = Proc.Get_Procs(stdnt_key, visit_no)
                        If loadCnt > 0 Then
                            ' A visit counts toward slot 4 only if at least one loaded procedure
                            ' has a positive Proc_No.
                            Dim anyProc As Boolean = False
                            For ix = 0 To Proc.Count - 1
                                If Proc(ix).Proc_No > 0 Then
                                    anyProc = True
                                    Exit For
                                End If
                            Next
                            If anyProc Then
                                SumryData(curSumry + 4) += 1
                            End If
                        End If

					End If

					prvstdnt = rowKey
                    Do_Events()
				Loop

				' Closes out the last school, which the change test inside the loop never reaches.
				SchlSumry(schlLst(schlLst.Count - 1))

			End If

			If schlLst.Count > 0 Then

				'********************* RETRIEVE STUDENT COUNTS BY SCHOOL *************************

                sql = "Select School_No, count(School_No) as cnt"
                sql &= " From Students (Nolock)"
				sql &= " Where School_No IN("

                ' Joins the collected school numbers into the IN list, for example "3, 5, 12".
                For ix = 0 To schlLst.Count - 1
                    If ix > 0 Then
                        sql &= ", "
                    End If
                    sql &= schlLst(ix).ToString
                Next
                sql &= ") Group By School_No"
                sql &= " Order By School_No"
                DB_Access.CloseDataReader(rdr)

				rdr = DB_Access.Run_SQL_Select(dbtyp, sql, CommandType.Text, 300)

				If rdr.HasRows Then

					Do While rdr.Read()

                        schl = GenDB.drShrt(rdr, "School_No")
                        cnt = GenDB.drInt(rdr, "cnt")

                        If cnt > 0 Then
                            ' The student count is copied into every record of that school,
                            ' including its totals record. Stopping at the first larger school
                            ' relies on SumryData being in ascending school order.
                            Dim lstSz As Integer = SumryData.Count - 7
                            For curPos = 0 To lstSz Step 7
                                If SumryData(curPos) = schl Then
                                    SumryData(curPos + 1) = cnt
                                ElseIf SumryData(curPos) > schl Then
                                    Exit For
                                End If

                            Next
                        End If

                        Do_Events()
                    Loop

				End If
			End If

			If SumryData.Count > 7 Then
				' cnt becomes the number of seven-slot records.
				cnt = SumryData.Count \ 7
				If cnt < 1 Then
					cnt = 1
				End If
			Else
				cnt = 1
			End If
			ReportData.callingForm.Progress = cnt

			' Retrieve data
			sql = "Select top " & (cnt * 2).ToString & " School_No, Student_Key,"
			sql &= " Visit_No, Visit_Date, Time_In, Time_Out"
			sql &= " From Visit_Log (Nolock)"
			cnt = ReportData.RetrieveData(1, sql)
			dr = ReportData.Recordset

		Catch ex As Exception
			Err_Hndler(ex, ReportData.UserCancelled, "RptCntsVisits:DataInitialize")
		Finally
            DB_Access.CloseDataReader(rdr)
		End Try

	End Sub

	Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail1.Format, Detail.Format

        Dim sItm As String
        Dim ps As Int32
        Dim tSumry As Boolean = False

        Try
			curItem += 1
			ReportData.callingForm.Progress = curItem + 1
			ps = curItem * 7

			' No complete record remains, so reading stops.
			If ps + 6 >= SumryData.Count Then
				StopReading = True
				Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
			Else

				If curItem <> 0 AndAlso SumryData(ps) <> curSchl Then
					'  Reached next school - throw in 2nd group header
					curSchl = SumryData(ps)
					' Stepping back means the next Format call prints this same record after the
					' blank separator row.
					curItem -= 1
					Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
					txt_School_No.Text = ""
					txt_Date.Text = ""
					txt_NumVisits.Text = ""
					txt_PctVisits.Text = ""
					txt_NumProcs.Text = ""
					txt_PctProcs.Text = ""
					txt_NumMeds.Text = ""
					txt_PctMeds.Text = ""
					txt_VisitTime.Text = ""
				Else
					Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                    curSchl = SumryData(ps)
					' School 0 is printed as "All".
					If SumryData(ps) = 0 Then
						txt_School_No.Text = "All"
                    Else
                        txt_School_No.Text = SumryData(ps).ToString
                    End If

                    sItm = SumryData(ps + 2).ToString
					' A date slot of 0 marks a totals record appended by SchlSumry.
					If sItm = "0" Then
						tSumry = True
						sItm = "Totals:"
					Else
						' Rearranges yyyyMMdd into MM/dd/yy by substring positions.
						sItm = sItm.Substring(4, 2) & "/" & sItm.Substring(6) & "/" & sItm.Substring(2, 2)
					End If
					txt_Date.Text = sItm

                    txt_NumVisits.Text = SumryData(ps + 3).ToString("###,##0")
                    If tSumry = True Then
                        txt_PctVisits.Text = ""
                    Else
                        ' Visits as a share of the school's student count, so 12 visits for 400
                        ' students gives "3.0%". It is left blank on totals rows.
                        txt_PctVisits.Text = SharedFns.DividedBy(SumryData(ps + 3), SumryData(ps + 1)).ToString("##0.0%")
                    End If

                    txt_NumProcs.Text = SumryData(ps + 4).ToString("###,##0")
                    ' Procedures and medications are shares of visits, so 3 of 12 gives "25.0%".
                    txt_PctProcs.Text = SharedFns.DividedBy(SumryData(ps + 4), SumryData(ps + 3)).ToString("##0.0%")

                    txt_NumMeds.Text = SumryData(ps + 5).ToString("###,##0")
                    txt_PctMeds.Text = SharedFns.DividedBy(SumryData(ps + 5), SumryData(ps + 3)).ToString("##0.0%")

                    txt_VisitTime.Text = fmt_HrsMins(SumryData(ps + 6))
                End If

            End If

		Catch ex As Exception
			Err_Hndler(ex, ReportData.UserCancelled, "RptCntsVisits:Format")
		End Try

	End Sub

	''' <summary>
	''' Appends a totals record with date 0 and sums slots 3 to 6 of the school's contiguous run of
	''' records into it. The student count stays 0 until DataInitialize fills it.
	''' </summary>
	Private Sub SchlSumry(schl As Int32)
		Dim ix As Int32
		Dim iy As Int32
		Dim lstSz As Int32

		SumryData.Add(schl)
		SumryData.Add(0)
		SumryData.Add(0)
		SumryData.Add(0)
		SumryData.Add(0)
		SumryData.Add(0)
        SumryData.Add(0)

		lstSz = SumryData.Count - 7
		' The walk starts at the new record itself, which is all zeros and adds nothing. It stops
		' at the first record of another school, so day records with 4 and 6 visits give a total
		' of 10.
		For ix = lstSz To 0 Step -7
			If SumryData(ix) <> schl Then
				Exit For
			Else
				iy = lstSz + 3
				SumryData(iy) += SumryData(ix + 3)
				iy = lstSz + 4
				SumryData(iy) += SumryData(ix + 4)
				iy = lstSz + 5
				SumryData(iy) += SumryData(ix + 5)
				iy = lstSz + 6
				SumryData(iy) += SumryData(ix + 6)
			End If
		Next

	End Sub

End Class
