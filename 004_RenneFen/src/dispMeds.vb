' Holds the medication rows shown in list controls as an observable collection, and implements the
' shared display-list interface for selection, checking and sorting. Option Compare Text makes the
' = and <> string tests below ignore case, including the regimen grouping and the sort-field
' match. PresentationOrder sorts by code, strength and Med_No, then calls RegimenRenum, which
' relies on that grouping to number each regimen. SortByField keeps the last field and direction
' per list in static locals, so repeated calls with the same field toggle the order. Methods that
' take a ComboBox or ListView refresh that control's item view after changing flags.
Option Compare Text

Imports System.Windows.Controls
Imports System.Collections.ObjectModel
Imports NAV4_DBAcc.SharedFns

Public Class dispMeds
    Inherits ObservableCollection(Of dispMed)
    Implements NAV4_DBAcc.IdispList

    ''' <summary>
    ''' Returns the position of the first row whose Med_Key matches; Med_No must match too unless
    ''' mNo is -1, which accepts any Med_No. Gives -1 when nothing matches or the list is empty.
    ''' </summary>
    Public Function FindIndex(ByVal mKey As Short,
                                       ByVal mNo As Integer) As Integer
        For i = 0 To Count() - 1
            If Me(i).Med_Key = mKey Then
                If Me(i).Med_No = mNo OrElse mNo = -1 Then
                    Return i
                End If
            End If
        Next

        Return -1

    End Function


    Public Sub PresentationOrder()
        Dim i As Integer, cnt As Integer
        'Initialize Sort Array
        cnt = Count() - 1
        ' cnt is the last index, so sorting runs only for two or more rows; RegimenRenum below
        ' still runs for a single row.
        If cnt > 0 Then   'Otherwise nothing to sort
            Dim Sort_Me(cnt) As String, Sort_Rslt(cnt) As Integer
            For i = 0 To cnt
                ' The key groups rows by code, then strength, and inverts Med_No so higher numbers
                ' give smaller suffixes: Med_No 7 gives 92 and Med_No 3 gives 96.
                Sort_Me(i) = Me(i).Med_Code & "|" & Me(i).Strength & "|" & (99 - Me(i).Med_No).ToString
            Next
            ' Sort_strs comes from SharedFns; the code reads each Sort_Rslt entry as the original
            ' position of the row that belongs at that place.
            Sort_strs(Sort_Me, Sort_Rslt)
            'Build New List in Sorted Order
            Dim NewDisps As New dispMeds
            For i = 0 To cnt
                NewDisps.Add(Me(Sort_Rslt(i)))
            Next
            'Replace the Original
            For i = 0 To cnt
                ' Assigning by index replaces each slot in place, so the list keeps its count
                ' throughout.
                Me(i) = NewDisps(i)
            Next
        End If
        RegimenRenum()
    End Sub

    ''' <summary>
    ''' Walks from the last row to the first and restarts the counter whenever Med_Code|Strength
    ''' differs from the row seen before, so each contiguous group is numbered from its bottom row
    ''' up. For example, rows ABC|5 with Med_No 7 and then ABC|5 with Med_No 3 get RegimenNo 2 and
    ''' 1. A code and strength that reappear after a different group start again at 1.
    ''' </summary>
    Public Sub RegimenRenum()
        'Works best when presented in Reverse med_No Order
        Dim FirstEntry As String, LastEntry As String, RegimenNo As Integer
        LastEntry = "x|x"
        RegimenNo = 0
        For i = Count() - 1 To 0 Step -1
            With Me(i)
                FirstEntry = .Med_Code & "|" & .Strength
                If LastEntry <> FirstEntry Then 'start a new regimen
                    RegimenNo = 0
                    LastEntry = FirstEntry
                End If
                RegimenNo += 1
                .RegimenNo = RegimenNo.ToString
            End With
        Next
    End Sub

#Region "View Methods"
    ''' <summary>
    ''' The getter is True for an empty list and stops at the first disabled row. The setter applies
    ''' the value to every row, then refreshes the ComboBox so its items redraw.
    ''' </summary>
    Public Property AllEnabled(cbo As ComboBox) As Boolean
        Get
            AllEnabled = True
            For indx As Integer = 0 To Count() - 1
                If Not Me(indx).IsEnabled Then
                    AllEnabled = False
                    Exit For
                End If
            Next
        End Get
        Set(value As Boolean)
            For indx As Integer = 0 To Count() - 1
                Me(indx).IsEnabled = value
            Next
            cbo.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Same as the ComboBox version, but it refreshes a ListView.
    ''' </summary>
    Public Property AllEnabled(lv As ListView) As Boolean
        Get
            AllEnabled = True
            For indx As Integer = 0 To Count() - 1
                If Not Me(indx).IsEnabled Then
                    AllEnabled = False
                    Exit For
                End If
            Next
        End Get
        Set(value As Boolean)
            For indx As Integer = 0 To Count() - 1
                Me(indx).IsEnabled = value
            Next
            lv.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Exposes the base item count as the interface's Count function, which the loops in this class
    ''' call.
    ''' </summary>
    Public Function Count() As Integer Implements NAV4_DBAcc.IdispList.Count
        Return MyBase.Count
    End Function

    Public Function CountSelected() As Integer Implements NAV4_DBAcc.IdispList.CountSelected
        Dim result As Integer = 0

        For i = 0 To Count() - 1
            If Me(i).IsSelected Then result += 1
        Next
        Return result
    End Function

    Public Sub deSelectAll() Implements NAV4_DBAcc.IdispList.deSelectAll
        For i = 0 To Count() - 1
            Me(i).IsSelected = False
        Next
    End Sub

    ''' <summary>
    ''' Clears every row's selection, then refreshes the ComboBox; the ListView overload below does
    ''' the same for a ListView.
    ''' </summary>
    Public Sub deSelectAll(ByVal cbo As ComboBox) Implements NAV4_DBAcc.IdispList.deSelectAll
        For i = 0 To Count() - 1
            Me(i).IsSelected = False
        Next
        cbo.Items.Refresh()
    End Sub

    Public Sub deSelectAll(ByVal lv As ListView) Implements NAV4_DBAcc.IdispList.deSelectAll
        For i = 0 To Count() - 1
            Me(i).IsSelected = False
        Next
        lv.Items.Refresh()
    End Sub


    Public Function FirstSelectedIndex() As Integer Implements NAV4_DBAcc.IdispList.FirstSelectedIndex
        For i = 0 To Count() - 1
            If Me(i).IsSelected Then Return i
        Next
        Return -1
    End Function

#End Region

#Region "Sorting Methods"
    ''' <summary>
    ''' Trims the input and returns the first row whose Text equals it ignoring case, or -1.
    ''' </summary>
    Public Function Get_Index(ByVal txt As String) As Integer Implements NAV4_DBAcc.IdispList.Get_Index
        txt = txt.Trim
        For i = 0 To Count() - 1
            If String.Compare(txt, Me(i).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return i
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Moves checked rows to the front in their existing order, leaving unchecked rows in order
    ''' behind them. indx is the next free slot at the front. Moving row i down to indx leaves the
    ''' rows after i where they were, so the loop can carry on. Example: x A y B, with A and B
    ''' checked, becomes A x y B and then A B x y. RemoveAt and Insert here raise collection change
    ''' events.
    ''' </summary>
    Public Sub PutChecks2Top() Implements NAV4_DBAcc.IdispList.PutChecks2Top
        Dim indx As Integer = 0
        For i As Integer = 0 To Count() - 1
            If Me(i).IsChecked Then
                If i > indx Then
                    Dim Disp As dispMed = Me(i)
                    Me.RemoveAt(i)
                    Insert(indx, Disp)
                End If
                indx += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Out-of-range indexes are ignored; a valid change re-sorts so that checked rows sit at the
    ''' top.
    ''' </summary>
    Public Sub SetChecked(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetChecked
        If indx >= 0 AndAlso indx < Count() Then
            Me(indx).IsChecked = bool
            SortByChecked()
        End If
    End Sub

    Public Sub SetSelected(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetSelected
        If indx >= 0 AndAlso indx < Count() Then
            Me(indx).IsSelected = bool
            SortBySelected()
        End If
    End Sub

    ''' <summary>
    ''' Same front-moving pass as PutChecks2Top, but it goes through the inner Items list, which
    ''' changes rows without raising CollectionChanged, so bound views show the new order only after
    ''' a refresh.
    ''' </summary>
    Public Sub SortByChecked() Implements NAV4_DBAcc.IdispList.SortByChecked
        Dim i As Integer, i2 As Integer = 0
        For i = 0 To Me.Items.Count - 1
            If Me.Items(i).IsChecked Then
                If i2 < i Then
                    Dim item As dispMed = Me.Items(i)
                    Me.Items.RemoveAt(i)
                    Me.Items.Insert(i2, item)
                End If
                i2 += 1
            End If
        Next
    End Sub

    Public Sub SortByField(ByVal fldName As String,
                           Optional ByVal noReverse As Boolean = False) Implements NAV4_DBAcc.IdispList.SortByField

        ' Static locals in an instance method are kept per list. lastFld is the field of the
        ' previous call, and ReverseOrder is True after a fresh sort and flips on each reversal.
        Static lastFld As String = ""
        Static ReverseOrder As Boolean = False

        Dim cnt As Integer
        Dim Sort_Rslt As Integer()
        Dim Sort_Me As String()
        Dim NewDisps As dispMeds
        Dim chkReverese As Boolean = False
        Try
            cnt = Me.Items.Count - 1
            ' With fewer than two rows there is nothing to sort, though the Finally block still
            ' records fldName as lastFld.
            If cnt < 1 Then Exit Sub
            'To put the Checked at the top of the display list
            If fldName = "Put_Checks2Top" Then
                PutChecks2Top()
                ' The trailing * keeps the next call with this field from counting as a plain
                ' repeat, so that call re-sorts and flips the direction shown before. Example:
                ' after a MED_CODE sort (ReverseOrder True), MED_CODE* is stored, and the next
                ' MED_CODE call sorts, sees ReverseOrder True and reverses, leaving the list
                ' opposite to that sort.
                fldName = lastFld & "*"  'Change the order direction of the sort
                Exit Sub
            End If
            'we have to sort
            'Sort the Checks, Successive Clicks reverses the order
            If fldName.Trim.Length = 0 Then
                fldName = "IsChecked"
                ' An empty field sorts by IsChecked, and XXX can never equal the new field, so
                ' this case always sorts fresh rather than reversing.
                lastFld = "XXX"
            End If
            ' Repeating the previous field only reverses the current order; noReverse forces a
            ' fresh sort instead.
            If fldName = lastFld AndAlso Not noReverse Then GoTo Reverse_order

            ' True when the previous call was Put_Checks2Top while this field was the last one
            ' sorted.
            If fldName = lastFld.Replace("*", "") Then chkReverese = True

            Sort_Me = New String(cnt) {}
            Sort_Rslt = New Integer(cnt) {}
            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For i = 0 To cnt
                        Sort_Me(i) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me(i).IsChecked)

                    Next
                Case "ISENABLED"
                    For i = 0 To cnt
                        Sort_Me(i) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me(i).IsEnabled)
                    Next
                Case "ISSELECTED"
                    For i = 0 To cnt
                        Sort_Me(i) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me(i).IsSelected)
                    Next
                Case "TEXT"
                    For i = 0 To cnt
                        Sort_Me(i) = Me(i).Text
                    Next
                Case "STUDENT_KEY"
                    For i = 0 To cnt
                        ' Numbers are zero-padded so that string order follows numeric order for
                        ' non-negative values: Med_Key 7 becomes 0007 and 12 becomes 0012.
                        Sort_Me(i) = Me(i).Student_Key.ToString("000000000")
                    Next
                Case "MED_KEY"
                    For i = 0 To cnt
                        Sort_Me(i) = Me(i).Med_Key.ToString("0000")
                    Next
                Case "MED_NO"
                    For i = 0 To cnt
                        Sort_Me(i) = Me(i).Med_No.ToString("000")
                    Next
                Case "MED_CODE"
                    For i = 0 To cnt
                        Sort_Me(i) = Me(i).Med_Code
                    Next

                Case "STRENGTH"
                    For i = 0 To cnt
                        Sort_Me(i) = Me(i).Strength
                    Next
                Case "REGIMENNO"
                    For i = 0 To cnt
                        ' RegimenNo is stored as text; parsing and padding it makes 10 sort after
                        ' 9 (010 against 009).
                        Sort_Me(i) = CType(ParseInt(Me(i).RegimenNo, 0), Integer).ToString("000")
                    Next
                Case Else
                    NAV4_DBAcc.SharedFns.SoundBeep()
                    ' Marks an unknown field so the Finally block keeps the previous lastFld.
                    fldName = "Oopsy"
                    Exit Sub
            End Select

            Sort_strs(Sort_Me, Sort_Rslt)

            'Build New List in Sorted Order
            NewDisps = New dispMeds
            For i = 0 To cnt
                NewDisps.Add(Me(Sort_Rslt(i)))
            Next
            'Replace the Original
            Me.Clear()
            For i = 0 To cnt
                Me.Add(NewDisps(i))
            Next
            ' After a Put_Checks2Top on this field, a list last shown in sorted order is reversed.
            ' Otherwise the fresh sort stands, and ReverseOrder records it.
            If chkReverese AndAlso Not noReverse AndAlso ReverseOrder Then GoTo Reverse_order
            ReverseOrder = True
            Exit Sub    'all done

Reverse_order:
            'Just changing the order
            For i = cnt To 1 Step -1
                Dim disp As dispMed = Me.Items(cnt)
                Me.Items.RemoveAt(cnt)
                Me.Items.Insert(cnt - i, disp)
            Next
            ReverseOrder = Not ReverseOrder
        Catch e As System.Exception
            'We just exit the Sub
            Exit Sub
        Finally
            ' Runs on every exit, including early ones and caught errors, so lastFld becomes
            ' whatever fldName holds then, trailing * included.
            If fldName = "Oopsy" Then
                'Unknown field: keep the last sort field
            Else
                lastFld = fldName
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors SortByChecked for IsSelected, moving selected rows to the front through Items
    ''' without change notifications.
    ''' </summary>
    Public Sub SortBySelected() Implements NAV4_DBAcc.IdispList.SortBySelected

        Dim i As Integer, i2 As Integer = 0
        For i = 0 To Me.Items.Count - 1
            If Me.Items(i).IsSelected Then
                If i2 < i Then
                    Dim item As dispMed = Me.Items(i)
                    Me.Items.RemoveAt(i)
                    Me.Items.Insert(i2, item)
                End If
                i2 += 1
            End If
        Next
    End Sub
#End Region

End Class
