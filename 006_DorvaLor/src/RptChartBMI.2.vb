' Prepares the BMI chart report by finding the boys' and girls' chart images and then building its
' row set. ReportStart looks for BoysBMI.jpg in the program folder, then in AuxFiles, and stores
' that folder in chartPath. If either image is missing, it shows a message, calls CancelAR and
' stops. DataInitialize then collects the distinct student keys from the incoming reader, closes
' that reader and swaps in a new recordset sized by that count.
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports GrapeCity.ActiveReports.SectionReportModel

Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns

Partial Public Class RptChartBMI
	Inherits DorvaLor.NABaseRpt

	Private Sub RptChartBMI_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
		ShowRecordCount = False

		Dim bmNm As String
		Dim fSpec As String = AppPath_pgm & "BoysBMI.jpg"
		' first check the program folder
		If IO.File.Exists(fSpec) Then
			chartPath = AppPath_pgm

		Else
			' next, check the AuxFiles folder
			Dim dir As String = AddSubDir(AppPath_pgm, "AuxFiles")
			fSpec = dir & "BoysBMI.jpg"

			If IO.File.Exists(fSpec) Then
				chartPath = dir
			Else
				' last, issue an error messgae
				bmNm = "The file '" & fSpec & "' could not be located." & CRLF
				bmNm &= "This file is required to display the BMI data." & CRLF
				bmNm &= "Please download this chart from the Nurse's Aide website."
				ShowMsg(bmNm, "Error in report Generation")
				CancelAR(Me)
				Exit Sub
			End If
		End If

		' GirlsBMI.jpg must sit in the same folder as the boys' chart, with no separate fallback
		' search.
		fSpec = chartPath & "GirlsBMI.jpg"
		If Not IO.File.Exists(fSpec) Then
			bmNm = "The file '" & fSpec & "' could not be located." & CRLF
			bmNm &= "This file is required to display the BMI data." & CRLF
			bmNm &= "Please download this chart from the Nurse's Aide website."
			ShowMsg(bmNm, "Error in report Generation")
			CancelAR(Me)
			Exit Sub
		End If

		' These are created only after both images have been found.
		Scrns = New Screenings
		tStudnts = New Students
	End Sub


	Private Sub RptChartBMI_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
		Dim stdKey As Int32
		Dim jj As Int32 = 0
		stdList = New List(Of Int32)
		While dr.Read
			stdKey = drInt(dr, "Student_key")

			' Repeated keys are skipped, so keys 5, 5, 7 leave stdList as {5, 7} and jj as 2.
			If Not stdList.Contains(stdKey) Then
				stdList.Add(stdKey)
				jj += 1
			End If

		End While
		DB_Access.CloseDataReader(dr)

		ReportData.callingForm.Progress = jj

		' This query selects the first jj rows of Students, not the keys gathered in stdList, and
		' dr is then pointed at its recordset.
		ReportData.RetrieveData(1, "Select top " & jj.ToString & " Student_Key from Students (Nolock)")

		dr = ReportData.Recordset

	End Sub

End Class
