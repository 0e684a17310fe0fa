Option Compare Text
Option Explicit On
Imports NAV4_DBAcc

''' <summary>
''' Holds the filter items for one report, plus a school number and a name that are saved with them,
''' and turns the items into SQL text. SortList and Groups order the items and group them for
''' SQL_Where, SQL_From builds the table and join list, and SQL_OrderBy builds the sort list. Under
''' Option Compare Text, every `=` and Select Case string test in this class ignores case. String
''' methods such as Contains, StartsWith and Replace still match case exactly.
''' </summary>
Public Class sqlItems : Inherits List(Of sqlItem)

	''' <summary>
	''' Header values that the Text property writes on its first line and reads back from it.
	''' </summary>
	Private lclSchool_No As Short = 0 : Private lclName As String = ""

	Public Property Name() As String
		Get
			Return lclName
		End Get
		Set(ByVal NewVal As String)
			' The value is trimmed before it is measured, so surrounding spaces never count toward
			' the limit. A 40-character name keeps only its first 32 characters.
			NewVal = NewVal.Trim
			If NewVal.Length > 32 Then
				NewVal = NewVal.Substring(0, 32)
			End If
			lclName = NewVal
		End Set
	End Property

	Public Property School_No() As Short
		Get
			Return lclSchool_No
		End Get
		Set(ByVal NewVal As Short)
			lclSchool_No = NewVal
		End Set
	End Property

	''' <summary>
	''' Builds one WHERE fragment for a list-type item. colName arrives as the qualified column,
	''' "abbr.Column". Translated items are matched to stored codes through Get_ListCodes. Initials
	''' columns go through Get_InitsList. Any other non-empty selection becomes OR-ed LIKE tests
	''' through DelimLstConvert. An empty selection becomes a not-null and not-empty test.
	''' </summary>
	Public Function ConvertStringList(ByRef sqlItm As sqlItem, ByVal rptName As String, ByVal colName As String) As String

		With sqlItm
			If .Translate Then
				Dim mdata, msql As String, hasImpAssess As Boolean = False
				mdata = .DataSelected

				' The "[Impairment Assessment]" entry is not a code of the column. It is taken out
				' of the selection here and added back below as a separate OR condition on the
				' Visit_ImpAssess table.
				If .TableName.ToUpper = "VISIT_SPECIAL" AndAlso mdata.Contains("[Impairment Assessment]") Then
					hasImpAssess = True
					mdata = mdata.Replace("[Impairment Assessment]", "")
				End If

				' msql is empty when no selected value matched a code, or when the table and
				' column pair is not handled. In that case the code falls through to the not-null
				' tests further down.
				msql = Get_ListCodes(.TableName, .ColumnName, mdata)
				If msql.Length > 0 Then
					'UPDATE:  on 04/29/15 revised following for 'Visit_TchrSumry'
					If rptName = "Visit_TchrSumry" AndAlso .ColumnName <> "School_No" Then
						colName = Table_Abbr("Visit_Log") & ".Student_Key"
					End If

					'UPDATE: on 08/29/14 to add school selection to "Visit_" reports
					'UPDATE: on 11/29/10 to revise following IF condition
					If " Visit_Dtl Visit_Mid Visit_Sumry Asthma BloodPress Diabetes PulseOx Visit_TchrSumry".Contains(rptName) AndAlso colName.ToUpper.Contains("SCHOOL_NO") Then
						' For example, with colName "X.School_No" and codes "3, 7", the result is
						' "(X.School_No IN(3, 7) Or <Visit_Log abbr>.School_No IN(3, 7))". A row
						' then matches on either school column.
						colName = "(" & colName & " IN(" & msql & ") Or " & Table_Abbr("Visit_Log") & ".School_No IN(" & msql & "))"
					Else
						colName &= " IN(" & msql & ")"
					End If
				Else
					' Gender and On_Going are tested as text columns with no code match. Every
					' other column is treated as a numeric code, so only values above zero count
					' as set.
					If .ColumnName = "Gender" OrElse .ColumnName = "On_Going" Then
						colName = "(" & colName & " Is Not Null And " & colName & " <> '')"
					Else
						colName = "(" & colName & " Is Not Null And " & colName & " > 0)"
					End If
				End If
				' When Impairment Assessment was the only selection, mdata is now empty and the
				' not-null test built above is replaced outright. Otherwise the impairment test is
				' OR-ed onto the code test.
				If hasImpAssess = True Then
					msql = Table_Abbr("Visit_ImpAssess") & ".Student_Key > 0"
					If mdata.Length = 0 Then
						colName = msql
					Else
						colName = "(" & colName & " OR " & msql & ")"
					End If
				End If
			ElseIf "CREATED_BY SENTBY_INITS ADMINISTERED_BY ADMITTED_BY".Contains(.ColumnName.ToUpper) Then
				Dim minits As String = Get_InitsList(.DataSelected).Trim

				If minits.Length > 0 Then
					colName &= " IN(" & minits & ")"
				Else
					colName = "(" & colName & " Is Not Null And " & colName & " <> '')"
				End If

			ElseIf .DataSelected.Length > 0 Then
				' For example, a selection of "[flu][cold]" becomes "(abbr.Col Like '%flu%' OR
				' abbr.Col Like '%cold%')".
				colName = DelimLstConvert(colName, .DataSelected, "[]")
			Else
				colName = "(" & colName & " Is Not Null And " & colName & " <> '')"
			End If
		End With
		Return colName
	End Function

	Public Function CopyItem(ByVal indx As Integer) As sqlItem
		' if indx > -1 and is within List range, then copy from particular item
		' otherwise a new item is added to the list and returned
		Dim msql As sqlItem

		' A copy of an existing item is returned but is not added to the list. Only the new-item
		' path calls Add. It passes the current Count, which is the position the item takes once
		' added.
		If indx > -1 AndAlso indx < Count() Then
			msql = Me.Item(indx).Copy()
		Else
			msql = New sqlItem(Count)
			Me.Add(msql)
		End If
		Return msql
	End Function

	''' <summary>
	''' Shadows the base Count property with a method. Callers throughout the class write Count()
	''' and get the same number as MyBase.Count.
	''' </summary>
	Public Overloads Function Count() As Integer
		Return MyBase.Count
	End Function

	''' <summary>
	''' Turns a bracketed list into quoted SQL literals. For example, "[a][b]" with "[]" gives "'a',
	''' 'b'". Nested brackets inside an entry are copied literally, and apostrophes are doubled.
	''' </summary>
	Private Overloads Function DelimLstConvert(ByVal dLst As String, ByVal delims As String) As String
		Dim mdat As String = "", mch, mst, mend As String, mpos, mlen, mnest As Integer, misdup As Boolean

		mnest = 0
		Select Case delims.Length
		Case 0
			mst = "[" : mend = "]"
		Case 1
			mst = delims : mend = delims
		Case Else
			mst = delims.Substring(0, 1) : mend = delims.Substring(1, 1)
		End Select
		' misdup is True when one character both opens and closes entries. In that case every
		' delimiter takes the opening branch below.
		misdup = mst = mend

		mlen = dLst.Length - 1
		For mpos = 0 To mlen
			mch = dLst.Substring(mpos, 1)
			Select Case mch
			Case mst
				If mnest = 0 Then
					If misdup Then
						If mpos = 0 Then
							mdat = "'"
						Else
							mdat &= "', '"
						End If
					Else
						' mnest counts bracket depth. Depth 1 means inside an entry, and deeper
						' levels copy the bracket characters into the text.
						mdat &= "'" : mnest = 1
					End If
				Else
					mdat &= mch : mnest += 1
				End If
			Case mend
				If mnest < 2 Then
					If mpos = mlen Then
						mdat &= "'"
					Else
						mdat &= "', "
					End If
					' Assigning Nothing to an Integer sets it to 0, which closes the entry.
					mnest = Nothing
				Else
					mdat &= mch : mnest -= 1
				End If
			Case "'"
				mdat &= "''"
			Case Else
				' The Integer converts to Boolean, so only characters inside an entry (depth above
				' 0) are kept. Text between entries, such as spaces, is dropped.
				If mnest Then mdat &= mch
			End Select
		Next

		' The result always begins and ends with a quote and never ends in a bare comma, whatever
		' the input had.
		mdat = mdat.Trim()
		If Not mdat.StartsWith("'") Then mdat = "'" & mdat
		If mdat.EndsWith(",") Then mdat = mdat.Substring(0, mdat.Length - 1)
		If Not mdat.EndsWith("'") Then mdat &= "'"

		Return mdat
	End Function  'DelimLstConvert

	''' <summary>
	''' Builds OR-ed LIKE tests on colName for each bracketed entry. For example, "[O'Neil][Lee]"
	''' becomes "(col Like '%O''Neil%' OR col Like '%Lee%')". An empty list returns "" without
	''' parentheses.
	''' </summary>
	Private Overloads Function DelimLstConvert(ByVal colName As String, ByVal dLst As String, ByVal delims As String) As String
		Dim mdat As String = "", mval, mst, mend As String, mpos, mlen, mnest As Integer, misdup As Boolean

		mnest = Nothing
		If dLst.Length = 0 Then
			Return mdat
		End If

		Select Case delims.Length
		Case 0
			mst = "[" : mend = "]"
		Case 1
			mst = delims : mend = delims
		Case Else
			mst = delims.Substring(0, 1) : mend = delims.Substring(1, 1)
		End Select
		misdup = mst = mend

		' Missing outer delimiters are added, so a bare "flu" is read as "[flu]" and gives "(col
		' Like '%flu%')".
		If Not dLst.StartsWith(mst) Then dLst = mst & dLst
		If Not dLst.EndsWith(mend) Then dLst &= mend
		mlen = dLst.Length - 1

		For mpos = 0 To mlen
			mval = dLst.Substring(mpos, 1)
			Select Case mval
			Case mst
				If mnest = 0 Then
					If misdup Then
						If mpos = 0 Then
							mdat = colName & " Like '%"
						Else
							mdat = mdat & "%' OR " & colName & " Like '%"
						End If
					Else
						mdat = mdat & colName & " Like '%" : mnest = 1
					End If
				Else
					mdat = mdat & mval : mnest = mnest + 1
				End If
			Case mend
				If mnest < 2 Then
					If mpos = mlen Then
						mdat = mdat & "%'"
					Else
						mdat = mdat & "%' OR "
					End If
					mnest = 0
				Else
					mdat = mdat & mval : mnest = mnest - 1
				End If
			Case "'"
				mdat = mdat & "''"
			Case Else
				' As in the other overload, only characters inside an entry are copied. Spaces
				' between "] [" do not reach the pattern.
				If mnest Then mdat = mdat & mval
			End Select
		Next

		mdat = "(" & mdat.Trim & ")"
		Return mdat
	End Function  'DelimLstConvert


	''' <summary>
	''' Each Find_Index overload is a linear search that returns the position of the first match, or
	''' -1 if there is none. The text comparison here ignores case because of Option Compare Text.
	''' </summary>
	Public Function Find_Index(ByVal descrip As String) As Integer
		Dim mndx As Integer

		For mndx = 0 To Count() - 1
			If Me.Item(mndx).DisplayText = descrip Then
				Return mndx
			End If
		Next
		Return -1
	End Function

	''' <summary>
	''' Compares against the item's own Index value, not its position in the list.
	''' </summary>
	Public Function Find_Index(ByVal indx As Integer) As Integer
		Dim mndx As Integer

		For mndx = 0 To Count() - 1
			If Me.Item(mndx).Index = indx Then
				Return mndx
			End If
		Next
		Return -1
	End Function

	''' <summary>
	''' Both table and column must match, and case is ignored.
	''' </summary>
	Public Function Find_Index(ByVal tblName As String, ByVal colName As String) As Integer
		Dim mndx As Integer

		For mndx = 0 To Count() - 1
			With Me.Item(mndx)
				If .TableName = tblName AndAlso .ColumnName = colName Then
					Return mndx
				End If
			End With
		Next
		Return -1
	End Function

	''' <summary>
	''' Searches by UniqKey and returns the first position with that key, or -1.
	''' </summary>
	Public Function Find_KeyIndex(ByVal ky As Integer) As Integer
		Dim mndx As Integer

		For mndx = 0 To Count() - 1
			If Me.Item(mndx).UniqKey = ky Then
				Return mndx
			End If
		Next
		Return -1
	End Function

	''' <summary>
	''' The function's return variable starts at 0 and keeps the largest UniqKey seen. An empty
	''' list, or one with only negative keys, therefore returns 0.
	''' </summary>
	Public Function Get_Highest_KeyNo() As Integer
		Dim mval, mcnt As Integer

		mcnt = Count() - 1
		For mndx As Integer = Nothing To mcnt
			mval = Me.Item(mndx).UniqKey
			If mval > Get_Highest_KeyNo Then
				Get_Highest_KeyNo = mval
			End If
		Next
	End Function

	''' <summary>
	''' Works the same way as Get_Highest_KeyNo but over SortOrder. SQL_OrderBy calls it to give the
	''' next sort number to items that have a direction but no number.
	''' </summary>
	Public Function Get_Highest_SortNo() As Integer
		Dim mval, mcnt As Integer

		mcnt = Count() - 1
		For mndx As Integer = Nothing To mcnt
			mval = Me.Item(mndx).SortOrder
			If mval > Get_Highest_SortNo Then
				Get_Highest_SortNo = mval
			End If
		Next
	End Function

	''' <summary>
	''' Turns a bracketed selection into quoted initials. Only the text before the first hyphen of
	''' each entry is kept. For example, "[AB - Ann B][CD]" becomes "'AB', 'CD'".
	''' </summary>
	Private Function Get_InitsList(ByVal inp As String) As String
		Dim minits As String = ""
		' Removing "]" and splitting on "[" leaves an empty first element. The length check below
		' skips it.
		Dim mlist() As String = inp.Replace("]", "").Split("["), mval As String, msep As Integer

		For mndx As Integer = Nothing To mlist.GetUpperBound(0)
			mval = mlist(mndx).Trim

			If mval.Length > 0 Then
				If minits.Length > 0 Then
					minits &= ", "
				End If

				msep = mval.IndexOf("-")

				If msep > -1 Then
					mval = mval.Substring(Nothing, msep).Trim
				End If
				minits &= "'" & mval.Replace("'", "''") & "'"
			End If
		Next
		Return minits
	End Function ' Get_InitsList

	''' <summary>
	''' Maps the display values in a bracketed selection to the stored codes for known table and
	''' column pairs. It returns a comma-separated list. Values with no match are skipped, and a
	''' pair not listed here returns "".
	''' </summary>
	Private Function Get_ListCodes(ByVal tblName As String, ByVal colName As String, ByVal vals As String) As String
		Dim mdat As String = ""

		Select Case tblName.ToUpper
		Case "IHPS"
			' Fixed name-to-number table. For example, "[Diabetes][Seizure]" gives "2, 4". The
			' comparison ignores case, and the first match ends the inner search.
			If colName.ToUpper = "IHP_NO" Then
				Dim mnames As New List(Of TxtNum)
				mnames.Add(New TxtNum("Custom IHP", 1))
				mnames.Add(New TxtNum("Diabetes", 2))
				mnames.Add(New TxtNum("Asthma", 3))
				mnames.Add(New TxtNum("Seizure", 4))

				For Each mval As String In vals.Replace("]", "").Split("[")
					If mval.Length > 0 Then
						For mndx As Integer = 0 To mnames.Count - 1
							If String.Compare(mval, mnames(mndx).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
								If mdat.Length > 0 Then
									mdat &= ", "
								End If
								mdat &= mnames(mndx).Number.ToString
								Exit For
							End If
						Next mndx
					End If
				Next mval
			End If
		Case "STATE_IMMUNIZATIONS"
			If colName.ToUpper = "IMMUNIZ_CODE" Then
				' The shared immunization list is loaded only when it is missing or empty, and
				' later calls reuse it.
				If Immunz_All Is Nothing OrElse Immunz_All.Count = 0 Then
					Immunz_All = New St_Immunz
					Immunz_All.Load_col("", NA_Globals.DBType)
				End If
				For Each mval As String In vals.Replace("]", "").Split("[")
					If mval.Length > 0 Then
						For mndx As Integer = 0 To Immunz_All.Count - 1
							If String.Compare(mval, Immunz_All(mndx).Immuniz_Name, StringComparison.InvariantCultureIgnoreCase) = 0 Then
								If mdat.Length > 0 Then
									mdat &= ", "
								End If
								mdat &= Immunz_All(mndx).Immuniz_Code.ToString
								Exit For
							End If
						Next mndx
					End If
				Next mval
			End If
		Case "MEDGENERAL", "VISIT_MEDS"
			If colName.ToUpper = "MED_KEY" Then
				' The shared medication list is loaded lazily like the immunization list. Each
				' selected Med_Code is matched to its Med_Key.
				If MedsLst_All Is Nothing OrElse MedsLst_All.Count = 0 Then
					MedsLst_All = New MedsList
					MedsLst_All.Load_col("", NA_Globals.DBType)
				End If
				For Each mval As String In vals.Replace("]", "").Split("[")
					If mval.Length > 0 Then
						For mndx As Integer = 0 To MedsLst_All.Count - 1
							If String.Compare(mval, MedsLst_All(mndx).Med_Code, StringComparison.InvariantCultureIgnoreCase) = 0 Then
								If mdat.Length > 0 Then
									mdat &= ", "
								End If
								mdat &= MedsLst_All(mndx).Med_Key.ToString
								Exit For
							End If
						Next mndx
					End If
				Next mval
			End If
		Case "PROCEDURES", "VISIT_PROCS"
			If colName.ToUpper = "PROC_NO" Then
				' The procedure list is fetched on every call here rather than cached. Its Text
				' and Number pairs are matched like the fixed table above.
				Dim mnames As List(Of TxtNum) = SharedFns.Get_ProcsList(NA_Globals.DBType)
				For Each mval As String In vals.Replace("]", "").Split("[")
					If mval.Length > 0 Then
						For mndx As Integer = 0 To mnames.Count - 1
							If String.Compare(mval, mnames(mndx).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
								If mdat.Length > 0 Then
									mdat &= ", "
								End If
								mdat &= mnames(mndx).Number.ToString
								Exit For
							End If
						Next mndx
					End If
				Next mval
			End If
		Case "SCREENINGS"
			Select Case colName.ToUpper
			' No codes are produced for Screening_Measure, so the empty result makes the caller
			' use its not-null test.
			Case "SCREENING_MEASURE"
			Case "SCHOOL_NO"
				Dim mnum As String
				For Each mval As String In vals.Replace("]", "").Split("[")
					mnum = mval.Trim
					If mnum.Length > 0 Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						' Each trimmed entry is passed through first_num and CInt, so every school
						' entry becomes a bare integer in the list.
						mdat &= CInt(first_num(mnum)).ToString
					End If
				Next mval
			End Select
		Case "STUDENTS"
			Select Case colName.ToUpper
			Case "GENDER"
				Dim mgen As String
				For Each mval As String In vals.Replace("]", "").Split("[")
					mgen = mval.Trim
					If mgen.Length > 0 Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						' Option Compare Text makes "female" and "FEMALE" match too. Any other
						' value is quoted as given, with apostrophes doubled.
						Select Case mgen
						Case "Female"
							mdat &= "'F'"
						Case "Male"
							mdat &= "'M'"
						Case Else
							mdat &= "'" & mgen.Replace("'", "''") & "'"
						End Select
					End If
				Next mval
			Case "SCHOOL_NO"
				For Each mval As String In vals.Replace("]", "").Split("[")
					mval = mval.Trim
					If mval.Length > 0 Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						mdat &= CInt(first_num(mval)).ToString
					End If
				Next mval
			Case "TEACHER_KEY"
				' The teacher list is limited to the active schools when that list is not empty.
				' Otherwise it uses the local school if its number is from 1 to 998. Otherwise it
				' loads all teachers.
				If Teacherlst_All Is Nothing OrElse Teacherlst_All.Count = 0 Then
					Teacherlst_All = New Teachers
					Dim mschls As String = allSchls.ListofActiveSchools
					If mschls.Length > 0 Then
						Teacherlst_All.Load_col("School_No IN(" & mschls & ")", False, NA_Globals.DBType)
					ElseIf Lcl_School.School_No > 0 AndAlso Lcl_School.School_No < 999 Then
						Teacherlst_All.Load_col("School_No = " & Lcl_School.School_No.ToString, False, NA_Globals.DBType)
					Else
						Teacherlst_All.Load_col("", False, NA_Globals.DBType)
					End If
				End If
				For Each mval As String In vals.Replace("]", "").Split("[")
					mval = mval.Trim
					If mval.Length > 0 Then
						For mndx As Integer = 0 To Teacherlst_All.Count - 1
							With Teacherlst_All.Item(mndx)
								' There is no Exit For here, so every teacher with that full name
								' adds a key. Two teachers with the same name give two keys.
								If .FullName = mval Then
									If mdat.Length > 0 Then
										mdat &= ", "
									End If
									mdat &= .Teacher_Key.ToString
								End If
							End With
						Next mndx
					End If
				Next mval
			Case "YR_STARTED_K"
				For Each mval As String In vals.Replace("]", "").Split("[")
					If mval.Length > 0 Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						' Unlike most cases, the entry is not trimmed before it is converted.
						mdat &= Get_Yr_Started_K(Convert_Grade(mval)).ToString
					End If
				Next mval
			End Select
		Case "TEACHERS"
			Select Case colName.ToUpper
			Case "TEACHER_KEY"
				If Teacherlst_All Is Nothing OrElse Teacherlst_All.Count = 0 Then
					Teacherlst_All = New Teachers
					Dim mschls As String = allSchls.ListofActiveSchools
					If mschls.Length > 0 Then
						Teacherlst_All.Load_col("School_No IN(" & mschls & ")", False, NA_Globals.DBType)
					ElseIf Lcl_School.School_No > 0 AndAlso Lcl_School.School_No < 999 Then
						Teacherlst_All.Load_col("School_No = " & Lcl_School.School_No.ToString, False, NA_Globals.DBType)
					Else
						Teacherlst_All.Load_col("", False, NA_Globals.DBType)
					End If
				End If
				For Each mval As String In vals.Replace("]", "").Split("[")
					mval = mval.Trim
					If mval.Length > 0 Then
						For mndx As Integer = 0 To Teacherlst_All.Count - 1
							With Teacherlst_All.Item(mndx)
								If .FullName = mval Then
									If mdat.Length > 0 Then
										mdat &= ", "
									End If
									mdat &= .Teacher_Key.ToString
								End If
							End With
						Next mndx
					End If
				Next mval
			Case "GRADE"
				For Each mval As String In vals.Replace("]", "").Split("[")
					If mval.Length > 0 Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						' Grade labels are passed through Convert_Grade and written as numbers.
						mdat &= Convert_Grade(mval).ToString
					End If
				Next mval
			Case "SCHOOL_NO"
				For Each mval As String In vals.Replace("]", "").Split("[")
					mval = mval.Trim
					If mval.Length > 0 Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						mdat &= CInt(first_num(mval)).ToString
					End If
				Next mval
			End Select
		Case "VISIT_LOG"
			Select Case colName.ToUpper
			Case "ON_GOING"
				Dim mtemp As String
				For Each mval As String In vals.Replace("]", "").Split("[")
					mtemp = mval.Trim
					If mtemp.Length > 0 Then
						' Only these three labels map to codes 0, 1 and 2. Any other label is
						' dropped without adding a separator.
						Select Case mtemp.ToUpper
						Case "NOT ON-GOING"
							mtemp = "0"
						Case "CURRENTLY ON-GOING"
							mtemp = "1"
						Case "WAS ON-GOING"
							mtemp = "2"
						Case Else
							mtemp = ""
						End Select
						If mtemp.Length > 0 Then
							If mdat.Length > 0 Then
								mdat &= ", "
							End If
							mdat &= mtemp
						End If
					End If
				Next mval
			Case "SCHOOL_NO"
				Dim mtemp As String
				For Each mval As String In vals.Replace("]", "").Split("[")
					mtemp = mval.Trim
					If mtemp.Length > 0 Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						mdat &= CInt(first_num(mtemp)).ToString
					End If
				Next mval
			End Select
		Case "VISIT_SPECIAL"
			Select Case colName.ToUpper
			Case "VISIT_TYPE"
				Dim mtyp As String
				For Each mval As String In vals.Replace("]", "").Split("[")
					mtyp = mval.ToUpper
					' Matching is by upper-cased prefix. For example, an entry beginning "Vital"
					' adds 'Blood Pressure'. These codes are quoted strings, not numbers.
					If mtyp.StartsWith("VITAL") Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						mdat &= "'Blood Pressure'"
					ElseIf mtyp.StartsWith("FLOWM") Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						mdat &= "'Asthma'"
					ElseIf mtyp.StartsWith("GLUCOM") Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						mdat &= "'Diabetes'"
					ElseIf mtyp.StartsWith("PULSE OX") Then
						If mdat.Length > 0 Then
							mdat &= ", "
						End If
						mdat &= "'Pulse Ox'"
					End If
				Next mval
			End Select
		End Select
		Return mdat
	End Function  ' Get_ListCodes

	''' <summary>
	''' Keeps only the comma-separated entries that parse as decimals in the invariant culture, and
	''' keeps their original text. For example, "3, x, 4.5" gives "3, 4.5".
	''' </summary>
	Private Function NumericListText(ByVal inp As String) As String
		Dim mlst As String = "", mnum As Decimal

		For Each mval As String In inp.Split(","c)
			mval = mval.Trim
			If mval.Length > 0 AndAlso Decimal.TryParse(mval, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, mnum) Then
				If mlst.Length > 0 Then
					mlst &= ", "
				End If
				mlst &= mval
			End If
		Next mval
		Return mlst
	End Function  'NumericListText

	''' <summary>
	''' Gives each item a group number for SQL_Where, which ORs conditions within a group and ANDs
	''' the groups together. It expects the list to be sorted by table and column so that equal keys
	''' sit next to each other.
	''' </summary>
	Private Function Groups() As List(Of Integer)
		Dim mgrp As Integer = -1, mstr, mgrpKey As String

		Groups = New List(Of Integer)
		If Count() = 0 Then Exit Function
		If Count() = 1 Then
			Groups.Add(0)
			Exit Function
		End If

		mstr = "Init"
		For mndx As Integer = 0 To Count() - 1
			With Me.Item(mndx)
				mgrpKey = .TableName & ":" & .ColumnName
				Select Case .DataType
				' Adding the position to the key makes every list-type item its own group, even
				' next to an item on the same column.
				Case sqlItem.sqlItemDataType.StringList, sqlItem.sqlItemDataType.StringList1, sqlItem.sqlItemDataType.NumericList
					mgrpKey &= ":" & mndx.ToString
				End Select

				' An empty Then branch means the item joins the current group. For example, keys
				' A, A, B give groups 0, 0, 1. The mndx > 0 test makes the first item always start
				' group 0.
				If mndx > 0 AndAlso mstr = mgrpKey Then
				Else
					mgrp += 1 : mstr = mgrpKey
				End If
				Groups.Add(mgrp)
			End With
		Next mndx
	End Function  'Groups


	''' <summary>
	''' Returns the items ordered by "Table:Column" in a new list that holds the same items. With
	''' zero or one item it returns this list itself. Name and School_No are not carried into the
	''' new list.
	''' </summary>
	Public Function SortList() As sqlItems
		Dim mcnt As Integer = Count() - 1, mndx As Integer, mindx() As Integer, mvals() As String

		SortList = New sqlItems
		If mcnt < 1 Then
			SortList = Me
			Exit Function
		End If

		ReDim mvals(mcnt), mindx(mcnt)
		For mndx = 0 To mcnt
			mvals(mndx) = Me.Item(mndx).TableName & ":" & Me.Item(mndx).ColumnName
			mindx(mndx) = mndx
		Next mndx
		' Sort_strs receives the keys together with their original positions. The loop below reads
		' mindx as the sorted order.
		Sort_strs(mvals, mindx)

		For mndx = 0 To mcnt
			SortList.Add(Me.Item(mindx(mndx)))
		Next mndx
	End Function  'SortList


	Public Property Text() As String
		Get
			Dim mcrlf As String = CRLF, mcnt As Integer

			' The first line is "School:<n>", a tab, then "Name:<name>". Each item's own Text
			' follows on its own CRLF-separated line.
			Text = "School:" & School_No.ToString & Convert.ToChar(9) & "Name:" & Name
			mcnt = Count() - 1
			For mndx As Integer = 0 To mcnt
				Text &= mcrlf & Me.Item(mndx).Text
			Next mndx
		End Get

		Set(ByVal NewVal As String)
			Dim mlist() As String, mlst() As String, mitm As String, mndx As Integer, msqlItm As sqlItem

			' Line feeds are removed and the text is split on carriage returns, so both CRLF and
			' bare CR line ends work.
			NewVal = NewVal.Replace(Convert.ToChar(10), "")
			mlist = NewVal.Split(Convert.ToChar(13))
			' Without at least a header and one more line, nothing is changed, not even the header
			' values.
			If mlist.GetUpperBound(0) < 1 Then Exit Property

			mlst = mlist(Nothing).Split(Convert.ToChar(9))
			For mndx = 0 To mlst.GetUpperBound(0)
				mitm = mlst(mndx)
				If mitm.ToUpper.StartsWith("SCHOOL:") Then
					' For example, a header of "School:5" followed by a tab and "Name:Flu" sets
					' School_No to 5 and Name to "Flu". Header parts are recognised by prefix,
					' ignoring case, and in any order.
					School_No = CType(ParseInt((mitm & " ").Substring(7).Trim), Short)
				ElseIf mitm.ToUpper.StartsWith("NAME:") Then
					Name = (mitm & " ").Substring(5).Trim
				End If
			Next mndx

			' Items are appended to those already present and are never cleared first. A trailing
			' line break leaves a final empty line, which is still added as an item built from
			' empty text.
			For mndx = 1 To mlist.GetUpperBound(0)
				msqlItm = New sqlItem(-1)
				msqlItm.Text = mlist(mndx)
				Me.Add(msqlItm)
			Next mndx

		End Set
	End Property

	Public Function SQL_From(ByVal mainTbl As String) As String
		Dim mtbls As New Collections.ObjectModel.Collection(Of String)

		' A blank main table returns "" even when the items name tables.
		If mainTbl.Trim.Length = 0 Then
			Return ""
		Else
			mtbls.Add(mainTbl)
		End If

		Return SQL_From(mtbls)
	End Function  'SQL_From

	''' <summary>
	''' The caller's collection is changed in place. Combined "A/B" entries are split, and the
	''' items' tables are appended before the needed table list is worked out.
	''' </summary>
	Public Function SQL_From(ByVal tblList As Collections.ObjectModel.Collection(Of String)) As String
		Dim msql As String = "", mtbl As String, mcnt, mindx As Integer, msepCh() As String
		Dim mtabs As New clsSQL_Tables

		' The loop runs backwards so that inserts and removals do not shift entries not yet
		' visited. Each part is inserted at the same position, so "A/B" becomes B then A, and
		' parts already present are not added again.
		For mcnt = tblList.Count - 1 To 0 Step -1
			mtbl = tblList.Item(mcnt)
			If mtbl.Contains("/") Then
				msepCh = mtbl.Split("/"c)
				For mindx = 0 To msepCh.GetUpperBound(0)
					If Not tblList.Contains(msepCh(mindx)) Then
						tblList.Insert(mcnt, msepCh(mindx))
					End If
				Next
				tblList.Remove(mtbl)
			End If
		Next

		mcnt = Count() - 1
		For mindx = 0 To mcnt
			If Not tblList.Contains(Me.Item(mindx).TableName) Then
				tblList.Add(Me.Item(mindx).TableName)
			End If
		Next

		If tblList.Count = 0 Then
			Return ""
		Else
			' From here on, tblList refers to the collection returned by Get_Tables_Needed. The
			' caller's collection keeps the changes made above.
			tblList = mtabs.Get_Tables_Needed(tblList)
		End If

		Select Case tblList.Count
		Case 0
			Return ""
		Case 1
			' A single table gives, for example, "From Students As <abbr> (NoLock)", with the
			' table hint written after the alias.
			Return "From " & tblList(0) & " As " & Table_Abbr(tblList(0)) & " (NoLock)"
		End Select

		msql = "From "
		mcnt = tblList.Count - 2
		' The collection is read two entries at a time. The first pair writes the first table with
		' its alias and then the join for the second entry. Later pairs each add one more join
		' line. With four entries, the pairs read are positions 0 and 1, then 2 and 3.
		For mindx = 0 To mcnt Step 2
			If mindx = 0 Then
				msql &= tblList(mindx) & " As " & Table_Abbr(tblList(mindx)) & " (NoLock) "
				msql &= mtabs.Get_Join_Clause(tblList(mindx + 1), tblList(mindx))
			Else
				msql &= CRLF
				msql &= mtabs.Get_Join_Clause(tblList(mindx), tblList(mindx + 1))
			End If
		Next

		Return msql
	End Function  'SQL_From

	''' <summary>
	''' Builds the ORDER BY text from items that have a sort number or a direction. Each table and
	''' column pair is used at most once, ignoring case. When no item sorts, it falls back to a
	''' default order for the report type.
	''' </summary>
	Public Function SQL_OrderBy(ByVal rptType As INAReport.INARptType, ByVal tblList As Collections.ObjectModel.Collection(Of String)) As String
		Dim msql As String = "", mtbl, mcol, mdir As String, mvals As New List(Of Integer), mlist As New List(Of String), mused As New List(Of String), mndx, mpos, mval, mcnt As Integer

		For mndx = 0 To Count() - 1
			With Me.Item(mndx)
				mtbl = .TableName & "|" & .ColumnName
				If mused.Contains(mtbl.ToUpper()) Then Continue For
				mused.Add(mtbl.ToUpper())

				mval = .SortOrder
				' Items with a direction but no number are numbered after the current highest, and
				' the number is written back to the item. If the highest is 3, the first such item
				' gets 4 and the next gets 5.
				If mval < 1 AndAlso .SortDirection.Trim.Length > 0 Then
					mval = Get_Highest_SortNo() + 1
					.SortOrder = mval
				End If

				If mval > 0 Then
					' mpos becomes the position of the first larger sort number, so equal numbers
					' keep item order. For example, numbers 2, 1, 2 end up as 1, 2, 2.
					For mpos = 0 To mvals.Count - 1
						If mvals(mpos) > mval Then Exit For
					Next

					mtbl = .TableName
					' The table is added to the caller's collection, which the Teachers test below
					' also reads.
					If Not tblList.Contains(mtbl) Then tblList.Add(mtbl)
					mtbl = Table_Abbr(mtbl) & "."

					If .ColumnName = "Yr_Started_K" Then
						' Only a direction starting with lowercase "d" counts as descending, and
						' for Yr_Started_K the sense is turned around.
						mdir = If(.SortDirection.StartsWith("d"), " asc", " desc")
					Else
						mdir = If(.SortDirection.StartsWith("d"), " desc", " asc")
					End If

					' For example, a column of "Last_Name, First_Name" with direction " asc" and
					' prefix "S." becomes "S.Last_Name asc, S.First_Name asc".
					If .ColumnName.Contains(",") Then
						mcol = .ColumnName.Replace(", ", mdir & ", " & mtbl)
						mcol = mtbl & mcol & mdir
					' A teacher key is sorted by the teacher's last, first and middle names, but
					' only when the Teachers table is already in the list.
					ElseIf .ColumnName = "Teacher_Key" AndAlso (.TableName = "Students" OrElse .TableName = "Teachers") AndAlso tblList.Contains("Teachers") Then
						mtbl = Table_Abbr("Teachers") & "."
						mcol = mtbl & "Last_Name" & mdir & ", " & mtbl & "First_Name" & mdir & ", " & mtbl & "Middle_Initial" & mdir
					Else
						mcol = mtbl & .ColumnName & mdir
					End If
					If mpos < mvals.Count Then
						mvals.Insert(mpos, mval)
						mlist.Insert(mpos, mcol)
					Else
						mvals.Add(mval)
						mlist.Add(mcol)
					End If
				End If
			End With
		Next mndx

		If mlist.Count = 0 Then
			Select Case rptType
			Case INAReport.INARptType.GenericVisits
				If tblList.Contains("Visit_Log") Then
					mtbl = Table_Abbr("Visit_Log") & "."
					mlist.Add(mtbl & "Visit_Date desc" & ", " & mtbl & "Time_In desc")
				ElseIf tblList.Contains("Students") Then
					mtbl = Table_Abbr("Students") & "."
					mlist.Add(mtbl & "Last_Name, " & mtbl & "First_Name, " & mtbl & "Middle_Initial")
				End If
			Case INAReport.INARptType.Visit_Dtl, INAReport.INARptType.Students
				If tblList.Contains("Students") Then
					mtbl = Table_Abbr("Students") & "."
					mlist.Add(mtbl & "Last_Name, " & mtbl & "First_Name, " & mtbl & "Middle_Initial")
				End If
			Case INAReport.INARptType.Immunizations
				If tblList.Contains("Students") Then
					mtbl = Table_Abbr("Students") & "."
					mlist.Add(mtbl & "Last_Name, " & mtbl & "First_Name, " & mtbl & "Middle_Initial")
				ElseIf tblList.Contains("Immunizations") Then
					mtbl = Table_Abbr("Immunizations") & "."
					mlist.Add(mtbl & "Presentation_Order")
				End If
			Case INAReport.INARptType.Screenings
				If tblList.Contains("Students") Then
					mtbl = Table_Abbr("Students") & "."
					mlist.Add(mtbl & "Last_Name, " & mtbl & "First_Name, " & mtbl & "Middle_Initial")
				ElseIf tblList.Contains("Screenings") Then
					mtbl = Table_Abbr("Screenings") & "."
					mlist.Add(mtbl & "Screening_Type, " & mtbl & "Screening_Date, " & mtbl & "Screening_Measure")
				End If
			End Select
		End If

		If mlist.Count = 0 Then
			Return ""
		End If

		msql = "Order By "
		For mndx = 0 To mlist.Count - 1
			If mndx > 0 Then
				msql &= ", "
			End If
			msql &= mlist(mndx)
		Next mndx

		'UPDATE: following on 08/06/2012 to eliminate possible duplicates in Order By clause
		mlist = Share_Rpts.Get_ColumnList(msql)
		mused = Share_Rpts.Without_Dups(mlist)

		If mused.Count < mlist.Count Then
			mpos = 1
			For mndx = 1 To mlist.Count - 1
				If mpos < mused.Count AndAlso mlist(mndx) = mused(mpos) Then
					mpos += 1
				Else
					mcnt = msql.LastIndexOf(mlist(mndx))
					mval = msql.IndexOf(","c, mcnt)
					mcnt = msql.Substring(Nothing, mcnt).LastIndexOf(","c)
					If mval = -1 Then
						msql = msql.Substring(Nothing, mcnt).Trim
					Else
						msql = msql.Substring(Nothing, mcnt).Trim & msql.Substring(mval).Trim
					End If
				End If
			Next
		End If

		Return msql
	End Function  'SQL_OrderBy


	''' <summary>
	''' Builds the WHERE clause. Items are sorted and grouped, and each item becomes one condition.
	''' Conditions in a group are joined with OR and the groups with And. Each group's text starts
	''' with "|", and that character stays in the result.
	''' </summary>
	Public Function SQL_Where(ByRef rpt_dat As GenericReport) As String
		Dim msql As String = "", mcol, mval, mop1, mnochg, mmin, mmax, mwldcard As String, mgrp As Integer
		Dim mindx, mcnt As Integer, mdbl As Double, mitm As sqlItem

		SQL_Where = ""
		If (Count() > 0) Then 'UPDATE: on 01/21/11 revised this Where clause build entirely
			Dim msort As sqlItems = SortList()
			Dim mgrpi As Integer
			Dim mgroups As List(Of Integer) = msort.Groups()
			Dim msl As New List(Of List(Of String))
			Dim mgrplst As List(Of String)

			' Group numbers never decrease, so the last one is the highest, and one list is made
			' for each group.
			mgrp = mgroups(mgroups.Count - 1)
			For mgrpi = 0 To mgrp
				msl.Add(New List(Of String))
			Next

			mcnt = msort.Count() - 1
			For mindx = 0 To mcnt
				mitm = msort.Item(mindx)

				' A raw clause item supplies its text as the condition unchanged. The Restrict
				' test below does not apply to it, but Reverse and AdditionalClause still do.
				If mitm.Type = sqlItem.sqlItemType.sqlClause Then
					mcol = mitm.DataSelected
				Else
					With mitm
						If .Restrict Then
							mcol = ""
							Continue For
						End If

						mcol = Table_Abbr(.TableName) & "." & .ColumnName
						' The first character of Comparators picks the operator. The added space
						' means an empty Comparators reaches the final Else and gives no
						' condition.
						mop1 = (.Comparators & " ").Substring(0, 1)
						'Equal Like Also computes: Min and Max are same
						If mop1 = "=" Then
							Select Case .DataType
							Case sqlItem.sqlItemDataType.BooleanValue
								' Only a selection equal to "Yes", ignoring case, counts as true.
								mcol &= " = " & Prep_Fld(.DataSelected = "Yes")
							Case sqlItem.sqlItemDataType.DateItem
								If Date_Chk(.DataSelected) Then
									mcol = "(" & mcol & " = " & Prep_Fld(CDate(.DataSelected)) & " AND " & mcol & " IS NOT NULL)"
								Else
									mcol = ""
								End If
							Case sqlItem.sqlItemDataType.NumericItem
								' ParseDbl's default of -9999999 marks text that is not a number.
								' Such items add no condition.
								If Not (ParseDbl(.DataSelected, -9999999) = -9999999) Then
									mdbl = ParseDbl(.DataSelected)
									If .DisplayText = "Age" Then
										' For age 10, this matches birth dates from the day after
										' 11 years ago up to exactly 10 years ago, which is
										' everyone aged 10 today.
										mcol = "(" & mcol & " Between " & Prep_Fld(Date.Today.AddYears(CInt(-1 - mdbl)).AddDays(1)) & " AND " & Prep_Fld(Date.Today.AddYears(CInt(-mdbl))) & " AND " & mcol & " IS NOT NULL)"
									ElseIf .DisplayText.StartsWith("Temperature") Then
										' The temperature text is read up to its first character
										' that is not a digit or dot. For example, "98.6F" becomes
										' '098.6F ', and Left takes '098.6', which converts to
										' 98.6. Only Blood Pressure visits are included.
										msql = "(convert(float, Left('0' + " & mcol & ", patindex('%[^0-9.]%','0' + " & mcol & " + ' ') - 1)) = " & Prep_Fld(mdbl)
										msql &= " AND " & mcol & " IS NOT NULL AND "
										mcol = msql & Table_Abbr(.TableName) & ".Visit_Type = 'Blood Pressure')"
									Else
										mcol = "(" & mcol & " = " & Prep_Fld(mdbl) & " AND " & mcol & " IS NOT NULL)"
									End If
								Else
									mcol = ""
								End If
							Case sqlItem.sqlItemDataType.StringItem, sqlItem.sqlItemDataType.StringList, sqlItem.sqlItemDataType.StringList1
								mcol = "(" & mcol & " = " & Prep_Fld(.DataSelected, .DataLength) & " AND " & mcol & " IS NOT NULL)"
							Case sqlItem.sqlItemDataType.TimeItem
								If Date_Chk(.DataSelected, 2) Then
									mcol = "(" & mcol & " = " & FmtTime(.DataSelected).ToString & " AND " & mcol & " IS NOT NULL)"
								Else
									mcol = ""
								End If
							Case Else
								mcol = ""
							End Select
						ElseIf mop1 = "<" Then
							mmax = "" : mmin = ""
							'UPDATE: Following call extract min and max if min and max was provided in the user selection
							'UPDATE: Following call extract max value provided by sqlItem when min not selected
							'UPDATE: following code was modified to adjust to change made to [custom field] stuff on User Report Generator form
							ParseBetween(.DataSelected, mmin, mmax)
							' When only a maximum was given, it is used as the single bound.
							If mmin.Trim.Length = 0 AndAlso mmax.Trim.Length > 0 Then
								mmin = mmax
							End If
							Select Case .DataType
							Case sqlItem.sqlItemDataType.DateItem
								If Date_Chk(mmin) Then
									' "Up to a date" is written as Between a fixed early date and
									' the given date.
									mmin = Prep_Fld(#1/4/1900#) & " And " & Prep_Fld(CDate(mmin))
									mcol = "(" & mcol & " Between " & mmin & " AND " & mcol & " IS NOT NULL)"
								Else
									mcol = ""
								End If
							Case sqlItem.sqlItemDataType.NumericItem
								If Not (ParseDbl(mmin, -9999999) = -9999999) Then
									mdbl = ParseDbl(mmin)
									If .DisplayText = "Age" Then
										' An age of at most N becomes a birth date on or after the
										' day after N+1 years ago.
										mcol = "(" & mcol & " >= " & Prep_Fld(Date.Today.AddYears(CInt(-1 - mdbl)).AddDays(1)) & " AND " & mcol & " IS NOT NULL)"
									ElseIf .DisplayText.StartsWith("Temperature") Then
										' Temperatures are bounded below at 70 as well as above by
										' the given value.
										msql = "(convert(float, Left('0' + " & mcol & ", patindex('%[^0-9.]%','0' + " & mcol & " + ' ') - 1)) Between 70 And " & Prep_Fld(mdbl)
										msql &= " AND " & mcol & " IS NOT NULL AND "
										mcol = msql & Table_Abbr(.TableName) & ".Visit_Type = 'Blood Pressure')"
									Else
										mcol = "(" & mcol & " <= " & Prep_Fld(mdbl) & " AND " & mcol & " IS NOT NULL)"
									End If
								Else
									mcol = ""
								End If
							Case sqlItem.sqlItemDataType.StringItem
								' String bounds are upper-cased before Prep_Fld, both here and in
								' the ">" and "-" branches.
								mcol = "(" & mcol & " <= " & Prep_Fld(mmin.ToUpper, .DataLength) & " AND " & mcol & " IS NOT NULL)"
							Case sqlItem.sqlItemDataType.TimeItem
								If Date_Chk(mmin, 2) Then
									mcol = "(" & mcol & " <= " & FmtTime(mmin).ToString & " AND " & mcol & " IS NOT NULL)"
								Else
									mcol = ""
								End If
							Case Else
								mcol = ""
							End Select
						ElseIf mop1 = ">" Then
							mmax = "" : mmin = ""

							'UPDATE: Following call extract min or max value provided by sqlItem when only min OR max was selected
							'UPDATE: following code was modified to adjust to change made to [custom field] stuff on User Report Generator form
							ParseBetween(.DataSelected, mmin, mmax)
							If mmin.Trim.Length = 0 AndAlso mmax.Trim.Length > 0 Then
								mmin = mmax
							End If
							Select Case .DataType
							Case sqlItem.sqlItemDataType.DateItem
								If Date_Chk(mmin) Then
									mcol = "(" & mcol & " >= " & Prep_Fld(CDate(mmin)) & " AND " & mcol & " IS NOT NULL)"
								Else
									mcol = ""
								End If
							Case sqlItem.sqlItemDataType.NumericItem
								If Not (ParseDbl(mmin, -9999999) = -9999999) Then
									mdbl = ParseDbl(mmin)
									If .DisplayText = "Age" Then
										' An age of at least N becomes a birth date between a
										' fixed early date and N years ago.
										mcol = "(" & mcol & " Between " & Prep_Fld(#1/1/1970#) & " AND " & Prep_Fld(Date.Today.AddYears(CInt(-mdbl))) & " AND " & mcol & " IS NOT NULL)"
									ElseIf .DisplayText.StartsWith("Temperature") Then
										msql = "(convert(float, Left('0' + " & mcol & ", patindex('%[^0-9.]%','0' + " & mcol & " + ' ') - 1)) >= " & Prep_Fld(mdbl)
										msql &= " AND " & mcol & " IS NOT NULL AND "
										mcol = msql & Table_Abbr(.TableName) & ".Visit_Type = 'Blood Pressure')"
									Else
										mcol = "(" & mcol & " >= " & Prep_Fld(mdbl) & " AND " & mcol & " IS NOT NULL)"
									End If
								Else
									mcol = ""
								End If
							Case sqlItem.sqlItemDataType.StringItem
								mcol = "(" & mcol & " >= " & Prep_Fld(mmin.ToUpper, .DataLength) & " AND " & mcol & " IS NOT NULL)"
							Case sqlItem.sqlItemDataType.TimeItem
								If Date_Chk(mmin, 2) Then
									mcol = "(" & mcol & " >= " & FmtTime(mmin).ToString & " AND " & mcol & " IS NOT NULL)"
								Else
									mcol = ""
								End If
							Case Else
								mcol = ""
							End Select
						ElseIf mop1 = "-" Then
							' mnochg holds the expression placed before Between, which is the
							' column unless the Temperature case below changes it. mop1 is reused
							' to hold an extra trailing condition.
							mnochg = mcol : mop1 = "" : mmin = "" : mmax = ""
							'UPDATE: Following call extract min and max
							ParseBetween(.DataSelected, mmin, mmax)
							Select Case .DataType
							Case sqlItem.sqlItemDataType.DateItem
								If Date_Chk(mmin) Then
									mmin = Prep_Fld(CDate(mmin))
								Else
									mmin = ""
								End If
								If Date_Chk(mmax) Then
									mmax = Prep_Fld(CDate(mmax))
								Else
									mmax = ""
								End If
								' Both bounds are compared as formatted text, ignoring case, and
								' swapped so the smaller comes first.
								If mmin.Length > 0 AndAlso mmax.Length > 0 AndAlso (mmin > mmax) Then
									mval = mmin : mmin = mmax : mmax = mval
								End If
							Case sqlItem.sqlItemDataType.NumericItem
								If Not (ParseDbl(mmin, -9999999) = -9999999) Then
									mmin = Prep_Fld(ParseDbl(mmin))
								Else
									mmin = ""
								End If
								If Not (ParseDbl(mmax, -9999999) = -9999999) Then
									mmax = Prep_Fld(ParseDbl(mmax))
								Else
									mmax = ""
								End If
								' The prepared numbers are converted back with CDbl, so 10 and 9
								' are compared as numbers and swapped.
								If (mmin.Length > 0 AndAlso mmax.Length > 0) AndAlso (CDbl(mmin) > CDbl(mmax)) Then
									mval = mmin : mmin = mmax : mmax = mval
								End If
								' Ages turn into birth dates in reverse order. For ages 5 to 8,
								' the lower date is the day after 9 years ago and the upper date
								' is 5 years ago.
								If .DisplayText = "Age" Then
									mval = Prep_Fld(Date.Today.AddYears(CInt(-1 - ParseDbl(mmax))).AddDays(1))
									mmax = Prep_Fld(Date.Today.AddYears(CInt(-ParseDbl(mmin))))
									mmin = mval
								ElseIf .DisplayText.StartsWith("Temperature") Then
									mnochg = "convert(float, Left('0' + " & mcol & ", patindex('%[^0-9.]%','0' + " & mcol & " + ' ') - 1))"
									mop1 = " And " & Table_Abbr(.TableName) & ".Visit_Type = 'Blood Pressure'"
								End If
							Case sqlItem.sqlItemDataType.StringItem
								mmin = Prep_Fld(mmin.ToUpper, .DataLength)
								mmax = Prep_Fld(mmax.ToUpper, .DataLength)
								If mmin.Length > 0 AndAlso mmax.Length > 0 AndAlso (mmin > mmax) Then
									mval = mmin : mmin = mmax : mmax = mval
								End If
							Case sqlItem.sqlItemDataType.TimeItem
								If Date_Chk(mmin, 2) Then
									' Four-digit padding makes text order match time order. For
									' example, 930 becomes "0930", which sorts before "1400".
									mmin = FmtTime(mmin).ToString("0000")
								Else
									mmin = ""
								End If
								If Date_Chk(mmax, 2) Then
									mmax = FmtTime(mmax).ToString("0000")
								Else
									mmax = ""
								End If

								If mmin.Length > 0 AndAlso mmax.Length > 0 AndAlso (mmin > mmax) Then
									mval = mmin : mmin = mmax : mmax = mval
								End If
							Case Else
								mmin = ""
								mmax = ""
							End Select
							' Both bounds give a Between test. One bound gives >= or <=. No valid
							' bound gives no condition.
							If mmin.Length > 0 AndAlso mmax.Length > 0 Then
								mcol = "(" & mnochg & " Between " & mmin & " And " & mmax & " AND " & mcol & " IS NOT NULL" & mop1 & ")"
							ElseIf mmin.Length > 0 Then
								mcol = "(" & mnochg & " >= " & mmin & " And " & mcol & " IS NOT NULL" & mop1 & ")"
							ElseIf mmax.Length > 0 Then
								mcol = "(" & mnochg & " <= " & mmax & " And " & mcol & " IS NOT NULL" & mop1 & ")"
							Else
								mcol = ""
							End If
						ElseIf mop1 = "%" Then
							Select Case .DataType
							Case sqlItem.sqlItemDataType.StringItem
								mwldcard = Get_WildCard(NA_Globals.DBType)
								' The pattern is two characters longer than the field because of
								' the wildcards at each end, so the limit passed to Prep_Fld grows
								' by 2.
								mcol &= " Like " & Prep_Fld(mwldcard & .DataSelected & mwldcard, CShort(.DataLength + 2))
							Case sqlItem.sqlItemDataType.StringList, sqlItem.sqlItemDataType.StringList1
								mcol = ConvertStringList(msort.Item(mindx), rpt_dat.ReportName, mcol)
							Case Else
								mcol = ""
							End Select
						ElseIf mop1 = "[" Then
							Select Case .DataType
							Case sqlItem.sqlItemDataType.StringItem
								mwldcard = Get_WildCard(NA_Globals.DBType)
								' A "starts with" test adds a wildcard only at the end, so the
								' length grows by 1.
								mcol &= " Like " & Prep_Fld(.DataSelected & mwldcard, CShort(.DataLength + 1))
							Case Else
								mcol = ""
							End Select
						ElseIf mop1 = "{" Then
							Select Case .DataType
							Case sqlItem.sqlItemDataType.StringList
								mcol = ConvertStringList(msort.Item(mindx), rpt_dat.ReportName, mcol)
								If .TableName = "Teachers" AndAlso .ColumnName = "Grade" Then
									' The same test is repeated on Grade_too and OR-ed in. The
									' replace changes every "Grade" in the clause text,
									' case-sensitively.
									mval = mcol.Replace("Grade", "Grade_too")
									mcol = "(" & mcol & " OR " & mval & ")"
								End If
							Case sqlItem.sqlItemDataType.StringList1
								If .DataSelected.Length > 0 Then
									' For example, "[a][b]" becomes "IN('a', 'b')", after
									' Double_Quotes has been applied to the selection.
									mcol &= " IN(" & Double_Quotes(.DataSelected).Replace("][", "', '").Replace("[", "'").Replace("]", "'") & ")"
								Else
									mcol = ""
								End If
							Case sqlItem.sqlItemDataType.NumericList
								If .DataSelected.Length > 0 Then
									mcol &= " IN(" & NumericListText(.DataSelected) & ")"
								Else
									mcol = ""
								End If
							Case Else
								mcol = ""
							End Select
						ElseIf mop1 = ":" Then
							' The ":" operator means the column has a value. Null fails the test,
							' and so does each type's empty form: a date not after the fixed early
							' date, a number not above zero, an empty string, or a time outside 1
							' to 2400.
							mcol = "(" & mcol & " Is Not Null And " & mcol
							Select Case .DataType
							Case sqlItem.sqlItemDataType.DateItem
								mcol &= " > " & Prep_Fld(#1/3/1900#) & ")"
							Case sqlItem.sqlItemDataType.NumericItem
								If .DisplayText.StartsWith("Temperature") Then
									mcol &= " > '0' And " & Table_Abbr(.TableName) & ".Visit_Type = 'Blood Pressure')"
								Else
									mcol &= " > 0)"
								End If
							Case sqlItem.sqlItemDataType.StringItem
								mcol &= " <> '')"
							Case sqlItem.sqlItemDataType.StringList, sqlItem.sqlItemDataType.StringList1
								' These list columns hold numeric codes, so they are tested
								' against zero instead of an empty string.
								If .ColumnName = "Teacher_Key" OrElse .ColumnName = "Med_Key" OrElse .ColumnName = "Immuniz_Code" Then
									mcol &= " > 0)"
								Else
									mcol &= " <> '')"
								End If
							Case sqlItem.sqlItemDataType.TimeItem
								mcol &= " Between 1 and 2400)"
							Case Else
								mcol = ""
							End Select
						ElseIf mop1 = "^" Then
							mcol = ""
						ElseIf mop1 = "&" Then
							If mcol = Table_Abbr("Students") & ".Student_Key" Then
								mcol &= " IN(" & NumericListText(.DataSelected) & ")"
							End If
						Else
							mcol = ""
						End If
					End With
				End If

				If mcol.Length > 0 Then
					If mitm.Reverse Then
						' Before an immunization code is negated, the alias prefix is removed from
						' the condition and it is wrapped in a Student_Key subquery. The Not then
						' excludes students who have any matching immunization row.
						If mitm.TableName = "State_Immunizations" AndAlso mitm.ColumnName = "Immuniz_Code" Then
							msql = Table_Abbr(mitm.TableName) & "."
							mcol = Table_Abbr("Immunizations") & ".Student_Key In (Select Student_Key from Immunizations Where " & mcol.Replace(msql, "") & ")"
						End If

						mcol = "(Not " & mcol & ")"
					End If
					If mitm.AdditionalClause.Length > 0 Then
						' AdditionalClause is a template. "[MainClause]" is replaced by the
						' condition built above and "[Table]" by the item's table alias.
						mcol = mitm.AdditionalClause.Replace("[MainClause]", mcol)
						mcol = mcol.Replace("[Table]", Table_Abbr(mitm.TableName))
					End If
					' mgroups was computed on msort in this same order, so the position mindx
					' picks this item's group.
					msl(mgroups(mindx)).Add(mcol)
				End If
			Next mindx

			For mgrpi = 0 To msl.Count - 1
				mgrplst = msl(mgrpi)
				If mgrplst.Count = 0 Then Continue For
				' A group with several conditions is written as "|(c1 OR c2)". A group with one
				' condition is written as "|c", and empty groups are skipped.
				If mgrplst.Count > 1 Then
					msql = "|("
					For mcnt = 0 To mgrplst.Count - 1
						If mcnt = 0 Then
							msql &= mgrplst(mcnt)
						Else
							msql &= " OR " & mgrplst(mcnt)
						End If
					Next
					msql &= ")"
				Else
					msql = "|" & mgrplst(0)
				End If
				If SQL_Where.Length > 0 Then
					SQL_Where &= " And "
				End If
				SQL_Where &= msql
				mgrplst = Nothing
			Next mgrpi

			' "Where " is added only when at least one group produced text, so a list with no
			' usable conditions returns "".
			If SQL_Where.Length > 0 Then
				SQL_Where = "Where " & SQL_Where
			End If
		End If
	End Function  ' SQL_Where

End Class 'sqlItems
