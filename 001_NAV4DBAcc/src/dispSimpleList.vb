Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows.Controls

''' <summary>
''' Observable list of dispSimpleItem for ComboBox and ListView binding. Checking or selecting
''' through SetChecked or SetSelected reorders the list, so indices a caller holds may then
''' point at other items.
''' </summary>
Public Class dispSimpleList
    Inherits ObservableCollection(Of dispSimpleItem)
    Implements IdispList

    Public Function CountChecked() As Integer
        Dim cnt As Integer = 0

        For i As Integer = 0 To Count() - 1
            If Me(i).IsChecked Then cnt = cnt + 1
        Next i

        Return cnt
    End Function

    Public Function Get_IndexByKey(ByVal ky As Integer) As Integer
        For i As Integer = 0 To Count() - 1
            ' The first item with the key wins; -1 means none.
            If ky = Me(i).Key Then
                Return i
            End If
        Next i

        'on failure
        Return -1
    End Function

    Public Sub SetChecked(ByVal si As dispSimpleItem, ByVal bool As Boolean)
        ' Items not in the list are ignored. Any change re-sorts the list, so checked items
        ' move to the front even when unchecking.
        If Me.Contains(si) Then
            si.IsChecked = bool
            SortByChecked()
        End If
    End Sub

    Public Sub SetSelected(ByVal si As dispSimpleItem, ByVal bool As Boolean)
        If Me.Contains(si) Then
            si.IsSelected = bool
            SortBySelected()
        End If
    End Sub

#Region "ComboBox control functions"

    'Note: "ByVal cbo As ComboBox" parameter is only added for cbo controls (and is not used, is just present to identify the type of control)
    '      but it still requires an added call parameter from main program; this is also required for passing an enumerated type

    Public Property AllEnabled(ByVal cbo As ComboBox) As Boolean

        Get
            ' Returns True for an empty list. The control only picks the overload in the
            ' getter; the setter uses it to refresh.
            Dim b As Boolean = True

            For i As Integer = 0 To Count() - 1
                If Not Me(i).IsEnabled Then
                    b = False
                    Exit For
                End If
            Next i

            Return b
        End Get

        Set(ByVal value As Boolean)
            Dim b As Boolean = value

            For i As Integer = 0 To Count() - 1
                Me(i).IsEnabled = b
            Next i

            cbo.Items.Refresh()
        End Set

    End Property

#End Region

#Region "ListView control functions"

    'Note: "ByVal lv As ListView" parameter is only added for lv controls (and is not used, is just present to identify the type of control)
    '      but it still requires an added call parameter from main program; this is also required for passing an enumerated type

    Public Property AllEnabled(ByVal lv As ListView) As Boolean

        Get
            Dim b As Boolean = True

            For i As Integer = 0 To Count() - 1
                If Not Me(i).IsEnabled Then
                    b = False
                    Exit For
                End If
            Next i

            Return b
        End Get

        Set(ByVal value As Boolean)
            Dim b As Boolean = value

            For i As Integer = 0 To Count() - 1
                Me(i).IsEnabled = b
            Next i

            lv.Items.Refresh()
        End Set

    End Property

#End Region

    Public Shadows Function Count() As Integer Implements IdispList.Count      '"Shadows" hides the original Count property

        ' Returns the same value as the base Count property, in the function form IdispList
        ' asks for.
        Return MyBase.Count

    End Function

    Public Function CountSelected() As Integer Implements IdispList.CountSelected
        Dim cnt As Integer = 0

        For i As Integer = 0 To Count() - 1
            If Me(i).IsSelected Then cnt = cnt + 1
        Next i

        Return cnt
    End Function

    Public Sub deSelectAll() Implements IdispList.deSelectAll
        For i As Integer = 0 To Count() - 1
            Me(i).IsSelected = False
        Next i

    End Sub

    Public Sub deSelectAll(ByVal cbo As ComboBox) Implements IdispList.deSelectAll

        For i As Integer = 0 To Count() - 1
            Me(i).IsSelected = False
        Next i

        ' Refresh makes the control re-read the items after their flags change.
        cbo.Items.Refresh()
    End Sub

    Public Sub deSelectAll(ByVal lv As ListView) Implements IdispList.deSelectAll

        For i As Integer = 0 To Count() - 1
            Me(i).IsSelected = False
        Next i

        lv.Items.Refresh()
    End Sub

    Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex

        ' Returns -1 when nothing is selected.
        For i As Integer = 0 To Count() - 1
            If Me(i).IsSelected Then Return i
        Next i

        'on failure
        Return -1
    End Function

    Public Function Get_Index(ByVal txt As String) As Integer Implements IdispList.Get_Index
        ' Only the search text is trimmed; item text is compared as is, ignoring case under
        ' invariant culture rules. The first match wins, and -1 means none.
        txt = txt.Trim

        For i As Integer = 0 To Count() - 1
            If String.Compare(txt, Me(i).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                Return i
            End If
        Next i

        'on failure
        Return -1
    End Function

    Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
        Dim j As Integer
        Dim itm As dispSimpleItem

        ' Same stable move as SortByChecked, but done through RemoveAt and Insert on the
        ' collection, so each move raises CollectionChanged.
        j = 0
        For i As Integer = 0 To Count() - 1
            If Me(i).IsChecked Then
                If i > j Then
                    itm = Me(i)         'gets next highest checked item
                    Me.RemoveAt(i)
                    Me.Insert(j, itm)
                End If
                j = j + 1
            End If
        Next i

    End Sub

    Public Sub SetChecked(ByVal indx As Integer, ByVal bool As Boolean) _
               Implements IdispList.SetChecked
        ' Out-of-range indices are ignored.
        If indx >= 0 AndAlso indx < Count() Then
            Me(indx).IsChecked = bool
            SortByChecked()
        End If
    End Sub

    Public Sub SetSelected(ByVal indx As Integer, ByVal bool As Boolean) _
               Implements IdispList.SetSelected
        If indx >= 0 AndAlso indx < Count() Then
            Me(indx).IsSelected = bool
            SortBySelected()
        End If
    End Sub

    Public Sub SortByChecked() Implements IdispList.SortByChecked
        Dim i, j As Integer

        ' j is the next slot for a checked item. Moving item i to j shifts items j to i-1 down
        ' by one, so the loop still sees each item once and checked items keep their order,
        ' e.g. a,B,c,D with B and D checked gives B,D,a,c.
        j = 0
        ' This works on the wrapped Items list, so these moves raise no CollectionChanged.
        ' Bound views show them only after a refresh.
        For i = 0 To Items.Count - 1
            If Items(i).IsChecked Then
                If j < i Then
                    Dim si = Items(i)
                    Items.RemoveAt(i)
                    Items.Insert(j, si)
                End If
                j = j + 1
            End If
        Next i

    End Sub

    Public Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements IdispList.SortByField
        'Note: all column values must get numerically converted AND 0-filled when sorting non numeric columns! Otherwise, some sort errors occur when alpha numeric columns have alpha values

        Static lastSortHdr As String = "", reversedAlready As Boolean = False
        ' lastSortHdr and reversedAlready keep their values for this list between calls. A
        ' repeat on the last field reverses the list instead of sorting it. reversedAlready is
        ' True after a fresh sort and flips with each reversal.
        Dim i, cnt As Integer
        Dim needsReversed As Boolean = False
        Dim fldLst() As String
        Dim indx() As Integer
        Dim si As dispSimpleItem

        Try
            cnt = Items.Count - 1
            ' With fewer than two items there is nothing to sort, but the Finally still
            ' records fldName as the last field.
            If cnt < 1 Then Exit Sub

            If "Put_Checks2Top" = fldName Then
                PutChecks2Top()                         'this is a special case for move checked items to the top
                ' The star marks that checked items were moved after sorting on that field, so
                ' the next call on that field sorts afresh instead of only reversing.
                fldName = lastSortHdr & "*"
                Exit Sub
            End If

            If fldName.Trim.Length = 0 Then         'based on MouseDown
                fldName = "IsChecked"
                ' "XXX" never matches a field, so an empty name always gives a fresh ascending
                ' sort on IsChecked.
                lastSortHdr = "XXX"
            End If

            ' Option Compare Text makes this comparison case-insensitive.
            If fldName = lastSortHdr AndAlso Not noReverse Then     'if this column's values were initally sorted in ascending order, then reverse them this time
LstReversed:
                ' Moves the last item into slots 0, 1, ... in turn, e.g. A,B,C becomes C,A,B
                ' and then C,B,A.
                For i = cnt To 1 Step -1
                    si = Items(cnt)
                    Items.RemoveAt(cnt)
                    Items.Insert(cnt - i, si)
                Next i

                reversedAlready = Not reversedAlready
                Exit Sub
            End If

            If fldName = lastSortHdr.Replace("*", "") Then
                needsReversed = True                                'if this column is the same as the last sort column sorted by the sort above, then only reverse sort it
            End If

            ReDim fldLst(cnt)       '0 to n
            ReDim indx(cnt)

            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For i = 0 To cnt
                        fldLst(i) = fmtBool4Sort(Me(i).IsChecked)
                    Next i
                Case "ISENABLED"
                    For i = 0 To cnt
                        fldLst(i) = fmtBool4Sort(Me(i).IsEnabled)
                    Next i
                Case "ISSELECTED"
                    For i = 0 To cnt
                        fldLst(i) = fmtBool4Sort(Me(i).IsSelected)
                    Next i
                Case "KEY"
                    For i = 0 To cnt
                        ' Zero-filled to nine digits so that text order matches number order,
                        ' e.g. 42 gives "000000042", which sorts before "000000100".
                        fldLst(i) = Me(i).Key.ToString("000000000")
                    Next i
                Case "TAG"
                    For i = 0 To cnt
                        fldLst(i) = Me(i).Tag
                    Next i
                Case "TEXT"
                    For i = 0 To cnt
                        fldLst(i) = Me(i).Text
                    Next i
                Case Else
                    SoundBeep()
                    ' An unknown field beeps and leaves both the list and the last field
                    ' unchanged.
                    fldName = "Oopsy"
                    Exit Sub
            End Select

            ' indx(i) is read below as the old position of the item that goes to position i.
            Sort_strs(fldLst, indx)      'sort ascending order sort

            ' The new order is built in a separate list first, because moving items in place
            ' would shift the positions that indx refers to.
            Dim iList As New dispSimpleList
            For i = 0 To cnt
                iList.Add(Me(indx(i)))        'this reorders list so that it does not have to be filled
            Next i

            'put back into list control (cannot set a control property to a list)
            Me.Clear()
            For i = 0 To cnt
                Me.Add(iList(i))        'this reorders list so that it does not have to be filled
            Next i

            'reverse if sorting is required
            If needsReversed AndAlso reversedAlready AndAlso Not noReverse Then GoTo LstReversed

            ' Reached only when no reversal follows the sort. After a starred field, the
            ' sorted list is reversed instead when reversedAlready is True, so the direction
            ' still toggles.
            reversedAlready = True

        Catch ex As Exception              'might fail if there is a string variable in the sort column header

        Finally
            If fldName <> "Oopsy" Then lastSortHdr = fldName
        End Try

    End Sub

    Public Sub SortBySelected() Implements IdispList.SortBySelected
        Dim i, j As Integer

        ' Same stable move as SortByChecked, for selected items.
        j = 0
        For i = 0 To Items.Count - 1
            If Items(i).IsSelected Then
                If j < i Then
                    Dim si = Items(i)
                    Items.RemoveAt(i)
                    Items.Insert(j, si)
                End If
                j = j + 1
            End If
        Next i

    End Sub

End Class
