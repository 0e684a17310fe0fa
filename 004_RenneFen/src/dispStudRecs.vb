' Keeps the list of open StudentInfo and VisitDtl windows that the control panel shows in its two
' lists, with each entry tied to the window instance it came from. AddItem and DeleteItem find an
' entry by window instance through GetIndex, change the collection, pass the window kind to
' ControlPanel.Change_WindowSize, then call RefreshLists, so they need an instance built with the
' ControlPanel constructor. The remaining members implement IdispList: selection and check flags,
' moving flagged entries to the top, and SortByField, which remembers the last field and direction
' for each instance so a repeated call reverses the order. Option Compare Text makes the = and <>
' string tests here ignore case.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class dispStudRecs : Inherits ObservableCollection(Of dispStudRec)
    Implements IdispList

    ''' <summary>
    ''' Used by AddItem, DeleteItem and RefreshLists. It stays Nothing under the parameterless
    ''' constructor, as for the scratch copy in SortByField, which only calls Add.
    ''' </summary>
    Private frm_ControlPanel As ControlPanel = Nothing

    Sub New()
    End Sub

    ''' <summary>
    ''' Keeps the panel so later changes can resize it and refresh its lst_VisitRecs and
    ''' lst_StudRecs lists.
    ''' </summary>
    Sub New(ByRef CP_frm As ControlPanel)
        frm_ControlPanel = CP_frm
    End Sub

    Overloads Function AddItem(ByRef frm As StudentInfo, ByVal recKey As String) As Integer
        Return AddItem(frm, recKey, "")
    End Function
    Overloads Function AddItem(ByRef frm As StudentInfo, ByVal recKey As String, ByVal displayText As String) As Integer
        'Return 0 if added ok; 1 if replace; -1 if error
        AddItem = 0
        ' An entry for the same window instance is updated in place instead of being added again,
        ' so AddItem keeps one entry per window.
        Dim indx As Integer = GetIndex(frm)
        If indx = -1 Then
            Try
                Dim sir As New dispStudRec(frm, recKey, displayText)
                Me.Add(sir)

                ' Runs only after Add succeeds. If this call or RefreshLists throws, the new entry
                ' stays in the list even though -1 is returned.
                frm_ControlPanel.Change_WindowSize("StudentInfo", "+")
                RefreshLists()
            Catch ex As Exception
                Share_Rpts.Put2LogFile("dispStudRecs.AddItem(SI): Error - " & ex.Message)
                AddItem = -1
            End Try
        Else
            ' On this path key and text are stored untrimmed, unlike in the ItemKey and ItemText
            ' setters. Change_WindowSize is not called because the count does not change.
            With Me.Item(indx)
                .RecordKey = recKey
                .Text = displayText
            End With
            RefreshLists()
            AddItem = 1
        End If
    End Function
    Overloads Function AddItem(ByRef frm As VisitDtl, ByVal recKey As String) As Integer
        Return AddItem(frm, recKey, "")
    End Function
    ''' <summary>
    ''' Same flow as the StudentInfo overload, but it matches on FormInstanceVD and passes
    ''' "VisitDtl" to Change_WindowSize.
    ''' </summary>
    Overloads Function AddItem(ByRef frm As VisitDtl, ByVal recKey As String, ByVal displayText As String) As Integer
        'Return 0 if added ok; 1 if replace; -1 if error
        AddItem = 0
        Dim indx As Integer = GetIndex(frm)
        If indx = -1 Then
            Try
                Me.Add(New dispStudRec(frm, recKey, displayText))
                frm_ControlPanel.Change_WindowSize("VisitDtl", "+")
                RefreshLists()
            Catch ex As Exception
                Share_Rpts.Put2LogFile("dispStudRecs.AddItem(VD): Error - " & ex.Message)
                AddItem = -1
            End Try
        Else
            With Me.Item(indx)
                .RecordKey = recKey
                .Text = displayText
            End With
            RefreshLists()
            AddItem = 1
        End If
    End Function

    ''' <summary>
    ''' When the window has no entry nothing happens, so the panel is resized only once per window.
    ''' </summary>
    Shadows Sub DeleteItem(ByRef frm As StudentInfo)
        Dim Indx As Integer = GetIndex(frm)
        If Indx > -1 Then
            ' Items.RemoveAt changes the wrapped list directly and raises no CollectionChanged
            ' event, so RefreshLists below is what makes the bound lists redraw.
            Items.RemoveAt(Indx)
            frm_ControlPanel.Change_WindowSize("StudentInfo", "-")
            RefreshLists()
        End If
    End Sub
    Shadows Sub DeleteItem(ByRef frm As VisitDtl)
        Dim Indx As Integer = GetIndex(frm)
        If Indx > -1 Then
            Items.RemoveAt(Indx)
            frm_ControlPanel.Change_WindowSize("VisitDtl", "-")
            RefreshLists()
        End If
    End Sub

    ''' <summary>
    ''' Linear search that compares the stored window with Equals and returns the first matching
    ''' index, or -1. AddItem, DeleteItem, ItemKey and ItemText all find entries through it.
    ''' </summary>
    Overloads Function GetIndex(ByRef frm As StudentInfo) As Integer
        For i As Integer = 0 To Count() - 1
            If Items(i).FormInstanceSI.Equals(frm) Then
                Return i
            End If
        Next
        Return -1
    End Function
    Overloads Function GetIndex(ByRef frm As VisitDtl) As Integer
        For i As Integer = 0 To Count() - 1
            If Items(i).FormInstanceVD.Equals(frm) Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Compares RecordKey with =, which Option Compare Text makes case-insensitive, so keys that
    ''' differ only in letter case match.
    ''' </summary>
    Overloads Function GetIndex(ByRef recKey As String) As Integer
        For i As Integer = 0 To Count() - 1
            If Items(i).RecordKey = recKey Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Makes both control-panel lists re-read their items. This is needed after changes made
    ''' directly through Items, which send no collection notification.
    ''' </summary>
    Sub RefreshLists()
        frm_ControlPanel.lst_VisitRecs.Items.Refresh()
        frm_ControlPanel.lst_StudRecs.Items.Refresh()
        frm_ControlPanel.InvalidateVisual()
    End Sub

    ''' <summary>
    ''' Default indexer keyed by window. Reading for an unknown window gives "" and writing to one
    ''' is ignored; written keys are trimmed.
    ''' </summary>
    Default Overloads Property ItemKey(ByVal frm As StudentInfo) As String
        Get
            Dim indx As Integer = GetIndex(frm)
            If indx > -1 Then
                Return Items(indx).RecordKey
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim indx As Integer = GetIndex(frm)
            If indx > -1 Then
                Items(indx).RecordKey = value.Trim
            End If
        End Set
    End Property
    Default Overloads Property ItemKey(ByVal frm As VisitDtl) As String
        Get
            Dim indx As Integer = GetIndex(frm)
            If indx > -1 Then
                Return Items(indx).RecordKey
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim indx As Integer = GetIndex(frm)
            If indx > -1 Then
                Items(indx).RecordKey = value.Trim
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lookup rules as ItemKey, but for the display text. It is not a default property, so it
    ''' must be named.
    ''' </summary>
    Overloads Property ItemText(ByVal frm As StudentInfo) As String
        Get
            Dim indx As Integer = GetIndex(frm)
            If indx > -1 Then
                Return Items(indx).Text
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim indx As Integer = GetIndex(frm)
            If indx > -1 Then
                Items(indx).Text = value.Trim
            End If
        End Set
    End Property
    Overloads Property ItemText(ByVal frm As VisitDtl) As String
        Get
            Dim indx As Integer = GetIndex(frm)
            If indx > -1 Then
                Return Items(indx).Text
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Dim indx As Integer = GetIndex(frm)
            If indx > -1 Then
                Items(indx).Text = value.Trim
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changes only entries already in this collection. Unlike the index overload, it does not move
    ''' selected entries to the top.
    ''' </summary>
    Overloads Sub SetSelected(ByVal dsr As dispStudRec, ByVal bool As Boolean)
        If MyBase.Contains(dsr) Then
            dsr.IsSelected = bool
            'if multiple selected shouldn't be able to go into edit mode
        End If
    End Sub

    ''' <summary>
    ''' Focuses the window behind the entry at indx, trying the StudentInfo window first. Returns 0
    ''' when a window got focus, and -1 for an index outside 0..Count-1 or an entry with neither
    ''' window.
    ''' </summary>
    Overloads Function ShowItem(ByVal indx As Integer) As Integer
        If indx > -1 AndAlso indx < Count() Then
            Dim dsr As dispStudRec = MyBase.Item(indx)
            If dsr.FormInstanceSI IsNot Nothing Then
                dsr.FormInstanceSI.Focus()
                Return 0
            ElseIf dsr.FormInstanceVD IsNot Nothing Then
                dsr.FormInstanceVD.Focus()
                Return 0
            End If
            dsr = Nothing
        End If
        Return -1
    End Function
    ''' <summary>
    ''' Focuses the window of the first entry that has a matching key (ignoring case) and a window.
    ''' Entries with a matching key but no window are skipped and the search goes on.
    ''' </summary>
    Overloads Function ShowItem(ByVal recKey As String) As Integer
        For i As Integer = 0 To Count() - 1
            If MyBase.Item(i).RecordKey = recKey Then
                If MyBase.Item(i).FormInstanceSI IsNot Nothing Then
                    MyBase.Item(i).FormInstanceSI.Focus()
                    Return 0
                ElseIf MyBase.Item(i).FormInstanceVD IsNot Nothing Then
                    MyBase.Item(i).FormInstanceVD.Focus()
                    Return 0
                End If
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The getter is True only when every entry is enabled, so an empty list gives True. The
    ''' control argument is used only by the setter, which sets every entry and then refreshes that
    ''' control so it redraws.
    ''' </summary>
    Overloads Property AllEnabled(ByVal cbo As ComboBox) As Boolean
        Get
            For i As Integer = 0 To Count() - 1
                If MyBase.Item(i).IsEnabled = False Then
                    Return False
                End If
            Next
            Return True
        End Get
        Set(ByVal value As Boolean)
            For i As Integer = 0 To Count() - 1
                MyBase.Item(i).IsEnabled = value
            Next
            cbo.Items.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Same as the ComboBox overload, but it refreshes a ListView.
    ''' </summary>
    Overloads Property AllEnabled(ByVal lv As ListView) As Boolean
        Get
            For i As Integer = 0 To Count() - 1
                If MyBase.Item(i).IsEnabled = False Then
                    Return False
                End If
            Next
            Return True
        End Get
        Set(ByVal value As Boolean)
            For i As Integer = 0 To Count() - 1
                MyBase.Item(i).IsEnabled = value
            Next
            lv.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Wraps MyBase.Count for IdispList; the loops in this class call it instead of the base
    ''' property.
    ''' </summary>
    Function Count() As Integer _
        Implements IdispList.Count
        Return MyBase.Count
    End Function

    Function CountSelected() As Integer _
    Implements IdispList.CountSelected
        Dim cs As Integer = 0
        For i As Integer = 0 To Count() - 1
            If MyBase.Item(i).IsSelected Then
                cs += 1
            End If
        Next
        Return cs
    End Function

    Overloads Sub deSelectAll() _
    Implements IdispList.deSelectAll
        For i As Integer = 0 To Count() - 1
            MyBase.Item(i).IsSelected = False
        Next
    End Sub
    ''' <summary>
    ''' The control overloads clear every selection, then refresh the given control so it redraws
    ''' with the cleared flags.
    ''' </summary>
    Overloads Sub deSelectAll(ByVal cbo As ComboBox) _
        Implements IdispList.deSelectAll
        For i As Integer = 0 To Count() - 1
            MyBase.Item(i).IsSelected = False
        Next
        cbo.Items.Refresh()
    End Sub
    Overloads Sub deSelectAll(ByVal lv As ListView) _
        Implements IdispList.deSelectAll
        For i As Integer = 0 To Count() - 1
            MyBase.Item(i).IsSelected = False
        Next
        lv.Items.Refresh()
    End Sub

    Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
        'returns index of 1st selected item or -1 if nothing found
        For i As Integer = 0 To Count() - 1
            If MyBase.Item(i).IsSelected Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns the first entry whose Text equals the trimmed txt, using invariant-culture rules
    ''' that ignore case. Stored texts are not trimmed here, so a text with surrounding spaces will
    ''' not match.
    ''' </summary>
    Function Get_Index(ByVal txt As String) As Integer _
    Implements IdispList.Get_Index
        txt = txt.Trim()
        For i As Integer = 0 To Count() - 1
            If String.Compare(txt, MyBase.Item(i).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    Sub PutChecks2Top() Implements IdispList.PutChecks2Top
        'some lists (eg cbo_StudTo --> Create Attachment)
        '   ONLY want the checked items.
        Dim rowChkd As Integer = 0
        ' rowChkd is the slot for the next checked entry. Moving an entry from chk up to rowChkd
        ' shifts the skipped entries down by one, so chk+1 still names the next unvisited entry
        ' and both groups keep their order. Example: with A and C checked, [A, b, C] becomes [A,
        ' C, b].
        For chk As Integer = 0 To Count() - 1
            If MyBase.Item(chk).IsChecked Then
                'if picking up/moving ListboxItem, then MUST use 'Remove' then 'Insert'
                If chk > rowChkd Then
                    Dim moveToTop As dispStudRec = MyBase.Item(chk)
                    ' Me.RemoveAt and MyBase.Insert go through the collection's notifying members,
                    ' so bound lists see the move, unlike the Items calls in SortByChecked.
                    Me.RemoveAt(chk)
                    MyBase.Insert(rowChkd, moveToTop)
                End If
                rowChkd += 1
            End If
        Next
    End Sub

    Sub SetChecked(ByVal indx As Integer, ByVal bool As Boolean) Implements IdispList.SetChecked
        ' Only indexes 0 through Count-1 are accepted. The list is re-sorted afterwards, so an
        ' index held by the caller may no longer point at the same entry.
        If indx >= 0 AndAlso indx < Count() Then
            MyBase.Item(indx).IsChecked = bool
            SortByChecked()
        End If
    End Sub
    ''' <summary>
    ''' Ignores an out-of-range index. Otherwise it sets the flag, then SortBySelected moves every
    ''' selected entry to the top, so indexes the caller holds can shift.
    ''' </summary>
    Overloads Sub SetSelected(ByVal indx As Integer, ByVal bool As Boolean) Implements IdispList.SetSelected
        If indx >= 0 AndAlso indx < Count() Then
            MyBase.Item(indx).IsSelected = bool
            SortBySelected()
        End If
    End Sub

    Sub SortByChecked() Implements IdispList.SortByChecked
        'puts all checked visits(studs) at top of lists
        Dim topIndx As Integer = 0
        ' Same stable move-to-top walk as PutChecks2Top, but done through Items. It raises no
        ' CollectionChanged event, so bound lists need a refresh to show the new order.
        For i As Integer = 0 To Items.Count - 1
            If Items(i).IsChecked Then
                If topIndx < i Then
                    Dim tmpItem As dispStudRec = Items(i)
                    Items.RemoveAt(i)
                    Items.Insert(topIndx, tmpItem)
                End If
                topIndx += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sorts by the named field in Sort_strs order. Calling again with the same field reverses the
    ''' current order instead of sorting, and noReverse forces a fresh sort. Example: "Text" gives
    ''' the sorted order, "Text" again reverses it, and a third call reverses it back.
    ''' </summary>
    Shadows Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements IdispList.SortByField
        'type =:= [startTime] [recordkey] [text] [IsChecked] [IsEnabled] [IsSelected]
        'DispRec fields = starttime, text, recordkey, ischecked, isenabled, isselected
        Static lastDirn As Boolean = False
        ' Static locals in a non-Shared method are kept per instance, so each list remembers its
        ' own last field and direction between calls.
        Static lastFld As String = "" 'fld & dirn used when user resorts (same) list
        Dim maxIndx As Integer = Items.Count - 1
        Dim newFld As Boolean = False

        Try
            ' Lists of zero or one entry are not sorted, but the Finally block still records
            ' fldName as lastFld.
            If maxIndx < 1 Then Exit Sub

            ' Moves checked entries up and stores lastFld with a trailing "*". A later call with
            ' that field then differs from lastFld and is sorted again instead of reversed.
            If fldName = "Put_Checks2Top" Then
                PutChecks2Top()
                fldName = lastFld & "*"
                Exit Sub
            ElseIf fldName.Trim.Length = 0 Then
                ' An empty name means IsChecked. Setting lastFld to "XXX" makes the field differ
                ' from lastFld, so a real sort happens.
                fldName = "IsChecked"
                lastFld = "XXX"
            End If
            ' A real sort runs for a field other than lastFld or when noReverse is set; otherwise
            ' control drops to the reversal below.
            If fldName <> lastFld OrElse noReverse Then
                ' newFld is True only when this field equals lastFld without its "*", as happens
                ' right after Put_Checks2Top.
                If fldName = lastFld.Replace("*", "") Then newFld = True

                'create list of just fields to be sorted
                Dim fldlst(maxIndx) As String
                Dim indx(maxIndx) As Integer
                ' Each entry is reduced to one sort string in fldlst, and indx receives the order
                ' from Sort_strs.
                Select Case fldName.ToUpper
                    Case "ISCHECKED"
                        For i As Integer = 0 To maxIndx
                            fldlst(i) = SharedFns.fmtBool4Sort(Items.Item(i).IsChecked)
                        Next
                    Case "ISENABLED"
                        For i As Integer = 0 To maxIndx
                            fldlst(i) = SharedFns.fmtBool4Sort(Items.Item(i).IsEnabled)
                        Next
                    Case "ISSELECTED"
                        For i As Integer = 0 To maxIndx
                            fldlst(i) = SharedFns.fmtBool4Sort(Items.Item(i).IsSelected)
                        Next
                    Case "TEXT"
                        For i As Integer = 0 To maxIndx
                            fldlst(i) = Items.Item(i).Text
                        Next
                    Case "RECORDKEY"
                        For i As Integer = 0 To maxIndx
                            fldlst(i) = Items.Item(i).RecordKey
                        Next
                    Case "STARTTIME"
                        For i As Integer = 0 To maxIndx
                            ' Only the time of day is used, so entries sort by clock time whatever
                            ' their date. The zero-padded 24-hour HHmmss form makes string order
                            ' match time order.
                            fldlst(i) = Items.Item(i).StartTime.ToString("HHmmss")
                        Next
                    ' An unknown field beeps and leaves the list unchanged. "Oopsy" tells the
                    ' Finally block not to overwrite lastFld.
                    Case Else
                        SharedFns.SoundBeep()
                        fldName = "Oopsy"
                        Exit Sub
                End Select
                'Sort the sortable list
                SharedFns.Sort_strs(fldlst, indx)
                '   need to make a copy (rather than  another call to this method)
                '   as the indx() position is altered/sorted (position is the SortItem value)
                Dim list As New dispStudRecs
                ' indx(i) is read as the original position of the i-th entry in sorted order.
                For i As Integer = 0 To maxIndx
                    list.Add(Me.Item(indx(i)))
                Next
                '   now transfer the sorted list to the ListView (need to copy & then recreate)
                Me.Clear()
                ' Clear and Add raise collection notifications, so bound lists show the new order.
                For i As Integer = 0 To maxIndx
                    Me.Add(list.Item(i))
                Next
                ' After a sort the direction is marked True and the call ends. The exception is a
                ' call just after Put_Checks2Top, with lastDirn already True and noReverse False,
                ' where the newly sorted list is also reversed.
                If Not newFld OrElse noReverse OrElse Not lastDirn Then
                    lastDirn = True
                    Exit Sub
                End If
            End If
            'change sort dirn
            For cntr As Integer = maxIndx To 1 Step -1
                ' Reverses in place: each pass takes the current last entry and inserts it at
                ' maxIndx - cntr. With [A, B, C] (maxIndx 2) the passes give [C, A, B], then [C,
                ' B, A]. Done through Items, so no CollectionChanged event is raised.
                Dim tmpItem As dispStudRec = Items(maxIndx)
                Items.RemoveAt(maxIndx)
                Items.Insert(maxIndx - cntr, tmpItem)
            Next
            ' Records the direction so the next repeated call knows the current order is reversed.
            lastDirn = Not lastDirn
            Exit Sub
        Catch ex As Exception
            ' Any exception ends the sort silently and leaves the list in whatever order it had
            ' reached; Finally still records the field.
            Exit Sub
        Finally
            If fldName <> "Oopsy" Then lastFld = fldName
        End Try
    End Sub

    ''' <summary>
    ''' Same move-to-top walk as SortByChecked, keyed on IsSelected; SetSelected(Integer, Boolean)
    ''' calls it.
    ''' </summary>
    Sub SortBySelected() Implements IdispList.SortBySelected
        'puts all selected visits(studs) at top of lists
        Dim topIndx As Integer = 0
        For i As Integer = 0 To Items.Count - 1
            If Items(i).IsSelected Then
                If topIndx < i Then
                    Dim tmpItem As dispStudRec = Items(i)
                    Items.RemoveAt(i)
                    Items.Insert(topIndx, tmpItem)
                End If
                topIndx += 1
            End If
        Next
    End Sub

End Class
