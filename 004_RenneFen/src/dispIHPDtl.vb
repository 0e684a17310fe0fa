' Builds filterable, sortable display lists of IHP records for WPF combo boxes and list views. A
' dispIHPDtls list is filled from an IHPs source by plan number or by name, and tracks per-row
' checked, selected and enabled flags. It can move flagged rows to the top or sort by a named
' field, toggling the direction when the same field is asked for again. dispIHP wraps one IHP
' record with the same flags and raises change notifications for them. Option Compare Text makes
' every = and <> on strings here case-insensitive, including the field-name checks in SortByField.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls
Imports NAV4_DBAcc

Public Class dispIHPDtls : Inherits ObservableCollection(Of dispIHPDtl)
	Implements IdispList

	Public Sub New()
	End Sub

	Public Sub New(ByRef ihpz As IHPs, ihpNo As Short)

		For ICtr As Integer = 0 To ihpz.Count - 1
			If ihpz(ICtr).IHP_No <> ihpNo Then Continue For

			Add(New dispIHPDtl(ihpz(ICtr)))

		Next ICtr
	End Sub

	''' <summary>
	''' The display placeholder "[New]", which dispIHP.IHP_Name returns for a blank name, is turned
	''' back into an empty string so that source records with blank names match the filter.
	''' </summary>
	Public Sub New(ByRef ihpz As IHPs, ihpNam As String) 'This is used when at the master level
		If ihpNam = "[New]" Then ihpNam = ""

		For ICtr As Integer = 0 To ihpz.Count - 1
			If ihpz(ICtr).IHP_Name <> ihpNam Then Continue For

			Add(New dispIHPDtl(ihpz(ICtr)))

		Next ICtr
	End Sub
	''' <summary>
	''' A row matches only when both IHP_No and Seq_No agree; the first match wins, and -1 means no
	''' match.
	''' </summary>
	Public Function FindIndex(ihpNo As Short, seqNo As Integer) As Integer
		For ICtr As Integer = 0 To Count() - 1
			If Me(ICtr).IHP_No <> ihpNo Then Continue For
			If Me(ICtr).Seq_No = seqNo Then Return ICtr
		Next
		Return -1
	End Function
	''' <summary>
	''' The getter is True for an empty list and stops at the first disabled row; the setter
	''' refreshes the control's item view after changing every row.
	''' </summary>
	Public Property AllEnabled(cbo As ComboBox) As Boolean
		Get
			Dim allEnbld As Boolean = True
			For ItemCtr As Integer = 0 To Count() - 1
				If Me(ItemCtr).IsEnabled Then Continue For
				allEnbld = False
				Exit For
			Next ItemCtr
			Return allEnbld
		End Get
		Set(value As Boolean)
			For ItemCtr As Integer = 0 To Count() - 1
				Me(ItemCtr).IsEnabled = value
			Next ItemCtr
			cbo.Items.Refresh()
		End Set
	End Property
	Public Property AllEnabled(lv As ListView) As Boolean
		Get
			Dim allEnbld As Boolean = True
			For ItemCtr As Integer = 0 To Count() - 1
				If Me(ItemCtr).IsEnabled Then Continue For
				allEnbld = False
				Exit For
			Next ItemCtr
			Return allEnbld
		End Get
		Set(value As Boolean)
			For ItemCtr As Integer = 0 To Count() - 1
				Me(ItemCtr).IsEnabled = value
			Next ItemCtr
			lv.Items.Refresh()
		End Set
	End Property
	Public Function Count() As Integer Implements IdispList.Count
		Return MyBase.Count
	End Function
	Public Function CountSelected() As Integer Implements IdispList.CountSelected
		Dim selCtr As Integer = 0
		For ItemCtr As Integer = 0 To Count() - 1
			If Not Me(ItemCtr).IsSelected Then Continue For
			selCtr += 1
		Next ItemCtr
		Return selCtr
	End Function

	Public Sub deSelectAll() Implements IdispList.deSelectAll

		For ItemCtr As Integer = 0 To Count() - 1
			Me(ItemCtr).IsSelected = False
		Next ItemCtr

	End Sub
	Public Sub deSelectAll(cbo As ComboBox) Implements IdispList.deSelectAll

		For ItemCtr As Integer = 0 To Count() - 1
			Me(ItemCtr).IsSelected = False
		Next ItemCtr
		cbo.Items.Refresh()
	End Sub
	Public Sub deSelectAll(lv As ListView) Implements IdispList.deSelectAll

		For ItemCtr As Integer = 0 To Count() - 1
			Me(ItemCtr).IsSelected = False
		Next ItemCtr
		lv.Items.Refresh()
	End Sub
	Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex

		For ItemCtr As Integer = 0 To Count() - 1
			If Not Me(ItemCtr).IsSelected Then Continue For
			Return ItemCtr
		Next ItemCtr
		Return -1
	End Function
	''' <summary>
	''' Only the search text is trimmed, not each row's Text, and the first case-insensitive match
	''' is returned, or -1 when none matches.
	''' </summary>
	Public Function Get_Index(txt As String) As Integer Implements IdispList.Get_Index
		txt = txt.Trim
		For itemCtr As Integer = 0 To Count() - 1
			If String.Compare(txt, Me(itemCtr).Text, StringComparison.InvariantCultureIgnoreCase) <> 0 Then Continue For
			Return itemCtr
		Next itemCtr

		Return -1
	End Function

	''' <summary>
	''' A stable move to the top: flags [F,T,F,T] become [T,T,F,F], and checked and unchecked rows
	''' each keep their order. Scanning can go on by index because each move only shifts rows that
	''' were already scanned.
	''' </summary>
	Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
		Dim newTopCtr As Integer = 0

		For itemCtr As Integer = 0 To Count() - 1
			If Not Me(itemCtr).IsChecked Then Continue For
			If itemCtr > newTopCtr Then 'Only Move if not already at top
				Dim temp As dispIHPDtl = Me(itemCtr)
				RemoveAt(itemCtr)
				Insert(newTopCtr, temp)
			End If
			newTopCtr += 1
		Next itemCtr
	End Sub
	''' <summary>
	''' An out-of-range index is ignored; otherwise the whole list is regrouped with checked rows
	''' first.
	''' </summary>
	Public Sub SetChecked(indx As Integer, bool As Boolean) Implements IdispList.SetChecked
		If indx < 0 OrElse indx >= Count() Then Return
		Me(indx).IsChecked = bool
		SortByChecked()
	End Sub
	Public Sub SetSelected(indx As Integer, bool As Boolean) Implements IdispList.SetSelected
		If indx < 0 OrElse indx >= Count() Then Return
		Me(indx).IsSelected = bool
		SortBySelected()
	End Sub
	''' <summary>
	''' Works like PutChecks2Top, but edits the inner Items list, so ObservableCollection raises no
	''' CollectionChanged for these moves.
	''' </summary>
	Public Sub SortByChecked() Implements IdispList.SortByChecked
		Dim newTopCtr As Integer = 0

		For ItemCtr As Integer = 0 To Items.Count - 1
			If Not Me(ItemCtr).IsChecked Then Continue For
			If newTopCtr < ItemCtr Then 'Only Move if not already at top
				Dim temp As dispIHPDtl = Me(ItemCtr)
				Items.RemoveAt(ItemCtr)
				Items.Insert(newTopCtr, temp)
			End If
			newTopCtr += 1
		Next ItemCtr
	End Sub

		Public Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements IdispList.SortByField
			' Static locals in an instance method belong to each list, so every list keeps its own
			' last sort field and direction between calls.
			Static LastSortField As String = ""
			Static LastIsDesc As Boolean = False

			Dim dResults As Boolean = False

			Dim lastRowIndx As Integer
			Try
				lastRowIndx = Items.Count - 1
				' Lists with fewer than two rows are left as they are; Finally still records the
				' field.
				If lastRowIndx < 1 Then Return

				If fldName = "Put_Checks2Top" Then
					PutChecks2Top()
					' The trailing star makes the next sort on this field count as a re-sort, not
					' a repeat, so it sorts again and then flips the direction, as a repeat would.
					fldName = LastSortField + "*"
					Return
				End If

				If fldName.Trim.Length = 0 Then
					' A blank field name means sort by IsChecked, and "XXX" stops it from counting
					' as a repeat. Finally then stores "IsChecked".
					fldName = "IsChecked"
					LastSortField = "XXX"
				End If

				' Asking again for the last field reverses the rows in place. With [A,B,C,D] (last
				' index 3), each pass takes the last row: D goes to 0, C to 1, B to 2, giving
				' [D,C,B,A].
				If fldName = LastSortField AndAlso Not noReverse Then
ReverseRows:
					For rIndx As Integer = lastRowIndx To 1 Step -1
						Dim temp As dispIHPDtl = Items(lastRowIndx)
						Items.RemoveAt(lastRowIndx)
						Items.Insert(lastRowIndx - rIndx, temp)
					Next
					LastIsDesc = Not LastIsDesc
					Return

				End If


				' The last field marked with a star after moving checks to top; the rows get
				' re-sorted, then reversed below when LastIsDesc is set. LastIsDesc is True after
				' every fresh sort, so the direction toggles as in the other lists.
				If fldName = LastSortField.Replace("*", "") Then dResults = True

				Dim strArray(lastRowIndx) As String
				Dim IntArray(lastRowIndx) As Integer

				' Numbers are zero-padded so text order matches number order: Seq_No 7 gives
				' "00007", which sorts before "00012". Flags and dates are formatted by SharedFns
				' helpers for the same reason.
				Select Case fldName.ToUpper
					Case "ISCHECKED"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = SharedFns.fmtBool4Sort(Me(lRCtr).IsChecked)
						Next
					Case "ISENABLED"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = SharedFns.fmtBool4Sort(Me(lRCtr).IsEnabled)
						Next
					Case "ISSELECTED"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = SharedFns.fmtBool4Sort(Me(lRCtr).IsSelected)
						Next
					Case "TEXT"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = Me(lRCtr).Text
						Next
					Case "STUDENT_KEY"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = Me(lRCtr).Student_Key.ToString("000000000")
						Next
					Case "IHP_NO"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = Me(lRCtr).IHP_No.ToString("0000")
						Next
					Case "SEQ_NO"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = Me(lRCtr).Seq_No.ToString("00000")
						Next
					Case "CREATED_BY"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = Me(lRCtr).Created_By
						Next
					Case "IHP_NAME"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = Me(lRCtr).IHP_Name
						Next
					Case "FROMDATE"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = SharedFns.fmtDate4Sort(Me(lRCtr).FromDate)
						Next
					Case "TODATE"
						For lRCtr As Integer = 0 To lastRowIndx
							strArray(lRCtr) = SharedFns.fmtDate4Sort(Me(lRCtr).ToDate)
						Next

					Case Else
						' An unknown field beeps and leaves the order unchanged. "Oopsy" keeps
						' Finally from recording it as the last sort field.
						SharedFns.SoundBeep()
						fldName = "Oopsy"
						Return

				End Select

				' The rebuild below reads IntArray(n) as the original row index that belongs at
				' sorted position n.
				SharedFns.Sort_strs(strArray, IntArray)

				'Sort The actual IHPRecords

				Dim SourceList As dispIHPDtls = New dispIHPDtls
				' The rows are copied out first because IntArray refers to current positions,
				' which Clear would destroy. Clear and Add then raise the usual collection
				' notifications.
				For RowCtr As Integer = 0 To lastRowIndx
					SourceList.Add(Me(IntArray(RowCtr)))
				Next

				Me.Clear()
				For RowCtr As Integer = 0 To lastRowIndx
					Me.Add(SourceList(RowCtr))
				Next

				If dResults Then
					If Not noReverse Then
						' Jumping back to the reverse block flips LastIsDesc and returns, so
						' LastIsDesc = True below is skipped for that call.
						If LastIsDesc Then GoTo ReverseRows
					End If
				End If

				LastIsDesc = True

			Catch ex As Exception
				' Any exception ends the sort quietly with the rows in whatever order they have
				' reached. Finally still records the field.
				Return

			Finally
				If fldName <> "Oopsy" Then LastSortField = fldName
			End Try

		End Sub

		''' <summary>
		''' Same stable move as SortByChecked, using IsSelected, and also done through Items without
		''' change notifications.
		''' </summary>
		Public Sub SortBySelected() Implements IdispList.SortBySelected
		Dim newTopCtr As Integer = 0

		For ItemCtr As Integer = 0 To Items.Count - 1
			If Not Me(ItemCtr).IsSelected Then Continue For
			If newTopCtr < ItemCtr Then 'Only Move if not already at top
				Dim temp As dispIHPDtl = Me(ItemCtr)
				Items.RemoveAt(ItemCtr)
				Items.Insert(newTopCtr, temp)
			End If
			newTopCtr += 1
		Next ItemCtr
	End Sub

End Class

''' <summary>
''' Only the four flag properties and the Text setter raise PropertyChanged; the record fields
''' change silently.
''' </summary>
Public Class dispIHP : Implements INotifyPropertyChanged	: Implements IdispRec
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

	Private Sub NotifyPropertyChanged(ByVal info As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
	End Sub	'NotifyPropertyChanged
	Private lclText As String = ""
	Private lclIsEnabled As Boolean = False
	Private lclIsSelected As Boolean = False
	Private lclIsChecked As Boolean = False
	Public Property IsChecked() As Boolean Implements IdispRec.IsChecked
		Get
			Return lclIsChecked
		End Get
		Set(value As Boolean)
			lclIsChecked = value
			NotifyPropertyChanged("IsChecked")
		End Set
	End Property

	Public Property IsEnabled() As Boolean Implements IdispRec.IsEnabled
		Get
			Return lclIsEnabled
		End Get
		Set(value As Boolean)
			lclIsEnabled = value
			NotifyPropertyChanged("IsEnabled")
		End Set
	End Property
	Public Property IsSelected() As Boolean Implements IdispRec.IsSelected
		Get
			Return lclIsSelected
		End Get
		Set(value As Boolean)
			lclIsSelected = value
			NotifyPropertyChanged("IsSelected")
		End Set
	End Property
	''' <summary>
	''' The getter replaces lclText with ToString() each time, so it reads back the raw stored name,
	''' not the last assigned Text. A blank name reads as an empty string here, not as "[New]".
	''' </summary>
	Public Property Text() As String Implements IdispRec.Text
		Get
			lclText = ToString()
			Return lclText
		End Get
		Set(value As String)
			lclText = value
			NotifyPropertyChanged("Text")
		End Set
	End Property

	''' <summary>
	''' The record fields start at -1 and keep that value until the IHP constructor or a setter
	''' assigns them.
	''' </summary>
	Private lclStudent_Key As Integer = -1
	Public Property Student_Key() As Integer
		Get
			Return lclStudent_Key
		End Get
		Set(ByVal Value As Integer)
			lclStudent_Key = Value
		End Set
	End Property

	Private lclIHP_No As Short = -1
	Public Property IHP_No() As Short
		Get
			Return lclIHP_No
		End Get
		Set(ByVal Value As Short)
			lclIHP_No = Value
		End Set
	End Property

	Private lclSeq_No As Integer = -1
	Public Property Seq_No() As Integer
		Get
			Return lclSeq_No
		End Get
		Set(ByVal Value As Integer)
			lclSeq_No = Value
		End Set
	End Property

	Private lclIHP_Name As String = ""
	''' <summary>
	''' A blank or whitespace-only name reads as "[New]"; the setter stores the trimmed value.
	''' </summary>
	Public Property IHP_Name() As String
		Get
			If lclIHP_Name.Trim.Length = 0 Then
				Return "[New]"
			Else
				Return lclIHP_Name
			End If
		End Get
		Set(ByVal Value As String)
			lclIHP_Name = Value.Trim
		End Set
	End Property


	Public Sub New()
	End Sub
	''' <summary>
	''' The name is written straight to the field, so it skips the setter's trim. All flags stay
	''' False.
	''' </summary>
	Public Sub New(ByRef IHPrec As IHP)
		With IHPrec
			Student_Key = .Student_Key
			lclIHP_No = .IHP_No
			lclSeq_No = .Seq_No
			lclIHP_Name = .IHP_Name
		End With

	End Sub
	''' <summary>
	''' Finds this row's record in the source by matching IHP_No and Seq_No, and returns -1 if none
	''' matches.
	''' </summary>
	Public Function FindSourceIndex(IHPrecs As IHPs) As Integer
		For ICtr As Integer = 0 To IHPrecs.Count - 1
			If IHPrecs(ICtr).IHP_No <> IHP_No Then Continue For
			If IHPrecs(ICtr).Seq_No <> Seq_No Then Continue For
			Return ICtr
		Next

		Return -1
	End Function
	''' <summary>
	''' Returns the stored name without the "[New]" substitution, so a blank name displays as empty.
	''' </summary>
	Public Overrides Function toString() As String
		Return lclIHP_Name
	End Function
End Class
