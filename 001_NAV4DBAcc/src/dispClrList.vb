Option Compare Text
Imports System.Collections.ObjectModel
Imports System.Windows.Controls

''' <summary>
''' Keeps dispClrItem rows in an observable collection and adds counting, lookup, flag setting and
''' sorting for WPF combo boxes and list views. Setting a check or selection through SetChecked or
''' SetSelected moves flagged rows to the front while keeping their order. SortByField keeps the
''' last field and direction per instance, so repeated calls with one field flip the order. The flag
''' setters and the two front-moving sorts work on the inner item list and raise no collection
''' events, so the overloads that take a control call Items.Refresh to redraw.
''' </summary>
Public Class dispClrList
	' can be same as dispList but includes forecolor for the item's Foreground

	Inherits ObservableCollection(Of dispClrItem)
	Implements IdispList

	Sub New()
	End Sub
	Public Function CountChecked() As Integer
		Dim cnt As Integer = 0
		For idx = 0 To Count() - 1
			If Me(idx).IsChecked Then cnt += 1
		Next
		Return cnt
	End Function
	''' <summary>
	''' Linear search for the first matching key. When the loop ends without Exit For, idx equals
	''' Count, so no match (and an empty list) returns -1.
	''' </summary>
	Public Function Get_IndexByKey(ky As Integer) As Integer
		Dim I As Integer
		Dim idx As Integer
		For idx = 0 To Count() - 1
			If ky = Me(idx).Key Then
				I = idx
				Exit For
			End If
		Next
		If idx >= Count() Then
			I = -1
		End If
		Return I
	End Function
	Public Sub SetChecked(si As dispClrItem, bool As Boolean)
		' Contains uses the item's Equals, and dispClrItem keeps reference equality, so only this
		' very object counts; an equal-looking copy is ignored.
		If MyBase.Contains(si) Then
			si.IsChecked = bool
			SortByChecked()
		End If
	End Sub

	Public Sub SetSelected(si As dispClrItem, bool As Boolean)
		If MyBase.Contains(si) Then
			si.IsSelected = bool
			SortBySelected()
		End If
	End Sub

	''' <summary>
	''' The getter returns True only when every row is enabled, which includes an empty list. The
	''' setter changes every row and then refreshes the given control, because IsEnabled raises no
	''' change event.
	''' </summary>
	Public Shadows Property AllEnabled(cbo As ComboBox) As Boolean
		Get
			Dim allOn As Boolean = True
			For idx As Integer = 0 To Count() - 1
				If Me(idx).IsEnabled Then
					' keep checking
				Else
					allOn = False
					Exit For
				End If
			Next
			Return allOn
		End Get
		Set(value As Boolean)
			For idx = 0 To Count() - 1
				Me(idx).IsEnabled = value
			Next
			cbo.Items().Refresh()
		End Set
	End Property
    Public Shadows Property AllEnabled(lv As ListView) As Boolean 'change in allEnabled will effect ALL records
        Get
            Dim allOn As Boolean = True
            For idx As Integer = 0 To Count() - 1
                If Me(idx).IsEnabled Then
                    ' keep checking
                Else
                    allOn = False
                    Exit For
                End If
            Next
            Return allOn
        End Get
        Set(value As Boolean)
            For idx = 0 To Count() - 1
                Me(idx).IsEnabled() = value
            Next
            lv.Items().Refresh()
        End Set
    End Property
	''' <summary>
	''' Shadows the inherited Count so that VB calls resolve here and not to the LINQ Count
	''' extension.
	''' </summary>
	Public Shadows Function Count() As Integer Implements IdispList.Count
		' vb.net gets confused between LINQ extension and System.Collections
		Return MyBase.Count
	End Function
	Public Function CountSelected() As Integer Implements IdispList.CountSelected
		Dim cnt As Integer = 0
		For idx As Integer = 0 To Count() - 1
			If Me(idx).IsSelected() Then
				cnt += 1
			End If
		Next
		Return cnt
	End Function
	Public Sub deSelectAll() Implements IdispList.deSelectAll
		For idx As Integer = 0 To Count() - 1
			Me(idx).IsSelected() = False
		Next
	End Sub
	Public Sub deSelectAll(cbo As ComboBox) Implements IdispList.deSelectAll
		For idx As Integer = 0 To Count() - 1
			Me(idx).IsSelected() = False
		Next
		cbo.Items.Refresh()
	End Sub
	''' <summary>
	''' Clears every row's selection, then refreshes the view, since IsSelected changes raise no
	''' events for the ListView to notice.
	''' </summary>
	Public Sub deSelectAll(lv As ListView) Implements IdispList.deSelectAll
		For idx As Integer = 0 To Count() - 1
			Me(idx).IsSelected() = False
		Next
		lv.Items.Refresh()
	End Sub

	Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
		Dim I As Integer
		Dim idx As Integer
		For idx = 0 To Count() - 1
			If Me(idx).IsSelected Then
				I = idx
				Exit For
			End If
		Next
		If idx >= Count() Then
			I = -1
		End If
		Return I
	End Function

	''' <summary>
	''' Only the search text is trimmed; stored Text is compared untrimmed and ignoring case. A
	''' Nothing argument throws at Trim.
	''' </summary>
	Public Function Get_Index(txt As String) As Integer Implements IdispList.Get_Index
		txt = txt.Trim()
		Dim I As Integer
		Dim idx As Integer
		For idx = 0 To Count() - 1
			If String.Compare(txt, Me(idx).Text, System.StringComparison.InvariantCultureIgnoreCase) = 0 Then
				I = idx
				Exit For
			End If
		Next
		If idx >= Count() Then
			I = -1
		End If
		Return I
	End Function
	''' <summary>
	''' Stable partition: checked rows move to the front in their current order, and unchecked rows
	''' keep their order. Example [A, B✓, C, D✓]: B goes to 0 giving [B, A, C, D]; D goes to 1
	''' giving [B, D, A, C].
	''' </summary>
	Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
		Dim chkdIdx As Integer = 0
		For idx As Integer = 0 To Count() - 1
			If Me(idx).IsChecked Then
				If idx > chkdIdx Then
					' pull out this idx and put back at chkdIdx
					Dim di As dispClrItem = Me(idx)
					RemoveAt(idx)
					Insert(chkdIdx, di)
				End If
				chkdIdx += 1
			End If
		Next
	End Sub

	Public Sub SetChecked(indx As Integer, bool As Boolean) Implements IdispList.SetChecked
		If indx >= 0 AndAlso indx < Count() Then
			Me(indx).IsChecked = bool
			SortByChecked()
		End If
	End Sub

	Public Sub SetSelected(indx As Integer, bool As Boolean) Implements IdispList.SetSelected
		If indx >= 0 AndAlso indx < Count() Then
			Me(indx).IsSelected = bool
			SortBySelected()
		End If
	End Sub

	''' <summary>
	''' Same partition as PutChecks2Top, but done on the protected inner Items list, so no
	''' CollectionChanged events fire and bound controls need a refresh.
	''' </summary>
	Public Sub SortByChecked() Implements IdispList.SortByChecked
		Dim iChkdIdx As Integer = 0

		For iIdx As Integer = 0 To Items.Count - 1
			If Items(iIdx).IsChecked Then
				If iChkdIdx < iIdx Then
					Dim DI As dispClrItem = Items(iIdx)
					Items.RemoveAt(iIdx)
					Items.Insert(iChkdIdx, DI)
				End If
				iChkdIdx += 1
			End If
		Next iIdx
	End Sub

	Public Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements IdispList.SortByField

		' Static locals persist between calls for each instance. They hold the last field sorted,
		' starred after a Put_Checks2Top, and whether a repeat call should reverse.
		Static fldLast As String = ""
		Static fldIsRev As Boolean = False

		Dim doRev As Boolean = False
		Try
			Dim itms As Integer = Me.Items.Count - 1 ' net>LV apparently has overloaded Items.count
			' With fewer than two rows there is nothing to order, yet Finally still records the
			' field.
			If itms < 1 Then Exit Sub

			' try ONLY checks first since not yet working
			If fldName = "Put_Checks2Top" Then
				PutChecks2Top() ' just sort them and be done 
				' Starring the last field makes the next call with that field fail the exact match
				' below, so it sorts afresh and may then reverse.
				fldName = fldLast & "*"
				Exit Sub
			End If

			If fldName.Trim.Length = 0 Then
				fldName = "IsChecked"
				' Setting XXX keeps the repeat test from matching, so an empty name always sorts
				' by IsChecked.
				fldLast = "XXX" ' since setting checked 
			End If

			' if user forgot shift to rev sort allow return to original with two clicks
			If fldName = fldLast AndAlso Not noReverse Then
FlipMe:
				' Reverses in place by moving the last row into positions 0, 1, 2 and so on. For
				' [A, B, C, D] (itms 3) this gives [D, A, B, C], then [D, C, A, B], then [D, C, B,
				' A].
				For idx As Integer = itms To 1 Step -1
					Dim DI As dispClrItem = Me.Items(itms)
					Me.Items.RemoveAt(itms)
					Me.Items.Insert(itms - idx, DI)
				Next idx
				fldIsRev = Not fldIsRev
				Exit Sub
			End If

			If fldName = fldLast.Replace("*", "") AndAlso Not noReverse Then
				doRev = True
			End If

			Dim ss(itms) As String
			Dim ii(itms) As Integer

			Select Case fldName.ToUpper
				Case "ISCHECKED"
					For idx = 0 To itms
						ss(idx) = SharedFns.fmtBool4Sort(Me(idx).IsChecked)
					Next
				Case "ISENABLED"
					For idx = 0 To itms
						ss(idx) = SharedFns.fmtBool4Sort(Me(idx).IsEnabled)
					Next
				Case "ISSELECTED"
					For idx = 0 To itms
						ss(idx) = SharedFns.fmtBool4Sort(Me(idx).IsSelected)
					Next
				Case "KEY"
					For idx = 0 To itms
						' Zero padding to nine digits makes string order match numeric order for
						' non-negative keys of up to nine digits.
						ss(idx) = Me(idx).Key().ToString("000000000")
					Next
				Case "TAG"
					For idx = 0 To itms
						ss(idx) = Me(idx).Tag
					Next
				Case "TEXT"
					For idx = 0 To itms
						ss(idx) = Me(idx).Text
					Next
				Case Else
					SharedFns.SoundBeep()
					fldName = "Oopsy"
					Exit Sub
			End Select

			SharedFns.Sort_strs(ss, ii)

			' Copies the rows in sorted order before clearing, because Clear and Add each raise
			' collection events that redraw bound controls.
			Dim DCL As New dispClrList()
			For idx As Integer = 0 To itms
				DCL.Add(Me(ii(idx))) ' ii will have the indexes in ascending order 
			Next

			Me.Clear()
			For idx = 0 To itms
				Me.Add(DCL(idx))
			Next
			' Reached only after a starred Put_Checks2Top call on this field: the fresh ascending
			' sort is flipped if the earlier state had set reverse.
			If doRev AndAlso fldIsRev Then
				GoTo FlipMe
			End If
			fldIsRev = True         ' so if not when get here it will be True
		Catch ex As Exception
		Finally
			' Errors are swallowed. Recording the field in Finally lets the next call with the
			' same name reverse, while an unknown name leaves the earlier field in place.
			If fldName <> "Oopsy" Then
				fldLast = fldName
			End If
		End Try

	End Sub

	''' <summary>
	''' Moves selected rows to the front, like SortByChecked, on the inner list and without events.
	''' </summary>
	Public Sub SortBySelected() Implements IdispList.SortBySelected
		Dim iChkdIdx As Integer = 0
		For iIdx As Integer = 0 To Items.Count - 1
			If Items(iIdx).IsSelected Then
				If iChkdIdx < iIdx Then
					Dim DI As dispClrItem = Items(iIdx)
					Items.RemoveAt(iIdx)
					Items.Insert(iChkdIdx, DI)
				End If
				iChkdIdx += 1
			End If
		Next iIdx
	End Sub
End Class
