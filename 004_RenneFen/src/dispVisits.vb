' Wraps visit log records in an observable list of display items that WPF combo boxes and list
' views show, and tracks each item's checked, selected and enabled flags. The first constructor
' wraps each Visit_Logs entry in a dispVisit, in order. Lookup methods scan from index 0 and
' return the first match or -1. Flag setters reorder the list so that flagged items come first,
' and the deselect and enable methods refresh the passed control afterward. SortByField remembers
' the last field it sorted by on this instance, so a repeat request for the same field flips the
' direction.
Option Compare Text

Imports NAV4_DBAcc
Imports System.Collections.ObjectModel

Public Class dispVisits
    Inherits ObservableCollection(Of dispVisit)
    Implements IdispList

#Region "IdispList Interface"
    'dispVisits Class Properties, Methods & Functions
    'Class Construction - 1
    Public Sub New(ByRef vsts As Visit_Logs)
        ' Items are added in source order, so index i here matches index i in vsts until a sort,
        ' SetChecked or SetSelected moves them.
        For i As Integer = 0 To vsts.Count - 1
            Add(New dispVisit(vsts(i)))
        Next
    End Sub
    'Class Construction - 2
    Public Sub New()
        MyBase.New()
    End Sub
    'dispVisits Class Count() Function
    Public Function Count() As Integer Implements IdispList.Count
        ' Returns the base collection's count as a function, the form the interface asks for.
        Return MyBase.Count
    End Function
    'dispVisits Class CountChecked() Function
    Public Function CountChecked() As Integer
        Dim cnt As Integer = 0
        For i As Integer = 0 To Count() - 1
            If Item(i).IsChecked Then cnt += 1
        Next
        Return cnt
    End Function
    'dispVisits Class CountSelected() Function
    Public Function CountSelected() As Integer Implements IdispList.CountSelected
        Dim cnt As Integer = 0
        For i As Integer = 0 To Count() - 1
            If Item(i).IsSelected Then cnt += 1
        Next
        Return cnt
    End Function
    'dispVisits Class deSelectAll() Procedure
    Public Sub deSelectAll() Implements IdispList.deSelectAll
        For i As Integer = 0 To Count() - 1
            Item(i).IsSelected = False
        Next
    End Sub
    'dispVisits Class deSelectAll(Combobox) Procedure
    Public Sub deSelectAll(ByVal cbo As System.Windows.Controls.ComboBox) Implements IdispList.deSelectAll
        For i As Integer = 0 To Count() - 1
            Item(i).IsSelected = False
        Next
        ' The loop only changes flags inside each item, so the control's item view is refreshed to
        ' redraw them.
        cbo.Items.Refresh()
    End Sub
    'dispVisits Class deSelectAll(ListView) Procedure
    Public Sub deSelectAll(ByVal lv As System.Windows.Controls.ListView) Implements IdispList.deSelectAll
        For i As Integer = 0 To Count() - 1
            Item(i).IsSelected = False
        Next
        lv.Items.Refresh()
    End Sub
    'dispVisits Class FindIndex(VstNo, RevNo) Function
    Public Function FindIndex(ByVal VstNo As Integer, ByVal RevNo As Int16) As Integer
        For i As Integer = 0 To Count() - 1
            With Item(i)
                ' Both numbers must match and the first such item wins, so RevNo picks one
                ' revision among several entries for the same visit.
                If .Visit_No = VstNo AndAlso .Revision_No = RevNo Then Return i
            End With
        Next
        Return -1
    End Function
    'dispVisits Class FirstCheckedIndex() Function
    Public Function FirstCheckedIndex() As Integer
        For i As Integer = 0 To Count() - 1
            If Item(i).IsChecked Then Return i
        Next
        Return -1
    End Function
    'dispVisits Class FirstSelectedIndex() Function
    Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
        For i As Integer = 0 To Count() - 1
            If Item(i).IsSelected Then Return i
        Next
        Return -1
    End Function
    'dispVisits Class Get_Index(txt) Function
    Public Function Get_Index(ByVal txt As String) As Integer Implements IdispList.Get_Index
        ' Only the search text is trimmed, and the match ignores case. So " Visit 3 " finds "VISIT
        ' 3" but not an item whose Text has a trailing space.
        txt = txt.Trim
        For i As Integer = 0 To Count() - 1
            If String.Compare(txt, Item(i).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return i
        Next
        Return -1
    End Function
    'dispVisits Class SetChecked(indx, bool) Procedure
    Public Sub SetChecked(ByVal indx As Integer, ByVal [bool] As Boolean) Implements IdispList.SetChecked
        ' Out-of-range indexes, including -1 from the Find methods, are ignored and cause no
        ' reordering.
        If indx >= 0 AndAlso indx < Count() Then
            Item(indx).IsChecked = [bool]
            ' The reorder runs after the change, so indx may no longer point at the same item
            ' afterward.
            SortByChecked()
        End If
    End Sub
    'dispVisits Class SetSelected(indx, bool) Procedure
    Public Sub SetSelected(ByVal indx As Integer, ByVal [bool] As Boolean) Implements IdispList.SetSelected
        If indx >= 0 AndAlso indx < Count() Then
            Item(indx).IsSelected = [bool]
            SortBySelected()
        End If
    End Sub
    'dispVisits Class SortByChecked() Procedure
    Public Sub SortByChecked() Implements IdispList.SortByChecked
        ' This is a stable move-to-front, with insrt_At marking the slot after the last checked
        ' item placed so far. For flags F,T,F,T, the item at 1 moves to 0 and then the item at 3
        ' moves to 1, so both checked items lead in their old order. Removing at i and inserting
        ' earlier shifts only slots insrt_At..i, so the loop can go on at i+1.
        Dim insrt_At As Integer = 0
        ' The loop works on the wrapped Items list, so these moves raise no collection-change
        ' notifications.
        For i As Integer = 0 To Items.Count - 1
            If Items(i).IsChecked Then
                If insrt_At < i Then
                    Dim itm As dispVisit = Items.Item(i)
                    Items.RemoveAt(i)
                    Items.Insert(insrt_At, itm)
                End If
                insrt_At += 1
            End If
        Next
    End Sub
    'dispVisits Class SortBySelected() Procedure
    Public Sub SortBySelected() Implements IdispList.SortBySelected
        ' Uses the same stable move-to-front as SortByChecked, keyed on IsSelected and also done
        ' on the wrapped Items list.
        Dim insrt_At As Integer = 0
        For i As Integer = 0 To Items.Count - 1
            If Items(i).IsSelected Then
                If insrt_At < i Then
                    Dim itm As dispVisit = Items.Item(i)
                    Items.RemoveAt(i)
                    Items.Insert(insrt_At, itm)
                End If
                insrt_At += 1
            End If
        Next
    End Sub
    'dispVisits Class PutChecks2Top() Procedure
    Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
        ' Uses the same algorithm as SortByChecked but goes through the collection's own RemoveAt
        ' and Insert, so each move is reported to listeners.
        Dim insrt_At As Integer = 0
        For i As Integer = 0 To Count() - 1
            If Item(i).IsChecked Then
                If i > insrt_At Then
                    Dim itm As dispVisit = Item(i)
                    RemoveAt(i)
                    Insert(insrt_At, itm)
                End If
                insrt_At += 1
            End If
        Next
    End Sub
    'dispVisits Set/Get Properties
    'AllEnabled Property
    Public Property AllEnabled(ByVal cbo As System.Windows.Controls.ComboBox) As Boolean
        Get
            ' An empty list counts as all enabled, and the scan stops at the first disabled item.
            Dim state As Boolean = True
            For i As Integer = 0 To Count() - 1
                If Not Item(i).IsEnabled Then
                    state = False
                    Exit For
                End If
            Next
            Return state
        End Get
        Set(ByVal value As Boolean)
            For i As Integer = 0 To Count() - 1
                Item(i).IsEnabled = value
            Next
            cbo.Items.Refresh()
        End Set
    End Property
    Public Property AllEnabled(ByVal lv As System.Windows.Controls.ListView) As Boolean
        Get
            Dim state As Boolean = True
            For i As Integer = 0 To Count() - 1
                If Not Item(i).IsEnabled Then
                    state = False
                    Exit For
                End If
            Next
            Return state
        End Get
        Set(ByVal value As Boolean)
            For i As Integer = 0 To Count() - 1
                Item(i).IsEnabled = value
            Next
            lv.Items.Refresh()
        End Set
    End Property
#End Region

#Region "Sorting"
    'SortByField Procedure
    Public Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements IdispList.SortByField
        ' Static locals in an instance method keep their values per instance between calls.
        ' LastFld holds the last sorted field name, and doToggle says whether the next repeat of
        ' that field reverses.
        Static LastFld As String = "", doToggle As Boolean = True
        Dim indx As Integer, doRev As Boolean = False
        Try
            indx = Items.Count - 1
            ' Lists with fewer than two items are left alone, though Finally still records fldName
            ' as LastFld.
            If indx < 1 Then Exit Sub
            'special case
            If fldName = "Put_Checks2Top" Then
                PutChecks2Top()
                ' Finally stores LastFld plus an asterisk, and the toggle test strips it with
                ' Replace, so a repeat of the previous field after this reorder still toggles.
                fldName = LastFld & "*" 'Set so the next time it toggles properly
                Exit Sub
            End If
            'Toggle direction
            If fldName.Trim.Length = 0 Then
                ' An empty name sorts by IsChecked, and setting LastFld to XXX makes it count as a
                ' new field, so it sorts forward.
                fldName = "IsChecked" : LastFld = "XXX"
            End If
            ' Option Compare Text makes this match case-insensitive. With doToggle True a repeat
            ' reverses and clears doToggle, and the next repeat sorts forward and sets it again.
            ' noReverse keeps the current direction instead, forward while doToggle is True and
            ' reversed while it is False, leaving doToggle unchanged.
            If fldName = LastFld.Replace("*", "") Then
                If doToggle Then
                    If noReverse Then
                        doRev = False
                    Else
                        doRev = True : doToggle = False
                    End If
                Else
                    If noReverse Then
                        doRev = True
                    Else
                        doRev = False : doToggle = True
                    End If
                End If
            Else
                ' A field different from the last one starts forward and resets the toggle.
                doRev = False : doToggle = True
            End If
            ' indx is the last index, so both arrays get one slot per item.
            Dim vals(indx) As String, ix(indx) As Integer
            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For i As Integer = 0 To indx
                        vals(i) = fmtBool4Sort(Item(i).IsChecked)
                    Next
                Case "ISENABLED"
                    For i As Integer = 0 To indx
                        vals(i) = fmtBool4Sort(Item(i).IsEnabled)
                    Next
                Case "ISSELECTED"
                    For i As Integer = 0 To indx
                        vals(i) = fmtBool4Sort(Item(i).IsSelected)
                    Next
                Case "TEXT"
                    For i As Integer = 0 To indx
                        vals(i) = Item(i).Text
                    Next
                Case "STUDENT_KEY"
                    For i As Integer = 0 To indx
                        ' Numbers are zero-padded so that string order matches numeric order; a
                        ' key of 42 becomes 000000042 and sorts before 000001000.
                        vals(i) = Item(i).Student_Key.ToString("000000000")
                    Next
                Case "VISIT_NO"
                    For i As Integer = 0 To indx
                        vals(i) = Item(i).Visit_No.ToString("000000")
                    Next
                Case "REVISION_NO"
                    For i As Integer = 0 To indx
                        vals(i) = Item(i).Revision_No.ToString("00")
                    Next
                Case "VISIT_TYPE"
                    For i As Integer = 0 To indx
                        vals(i) = Item(i).Visit_Type
                    Next
                Case "NAME"
                    For i As Integer = 0 To indx
                        vals(i) = Item(i).Name
                    Next
                Case "HASDOCS"
                    For i As Integer = 0 To indx
                        vals(i) = Item(i).hasDocs
                    Next
                Case "VISIT_DATE"
                    For i As Integer = 0 To indx
                        vals(i) = fmtDate4Sort(Item(i).Visit_Date)
                    Next
                Case "TIME_IN"
                    For i As Integer = 0 To indx
                        vals(i) = FmtTime(Item(i).Time_In).ToString("0000")
                    Next
                Case "TIME_OUT"
                    For i As Integer = 0 To indx
                        vals(i) = FmtTime(Item(i).Time_Out).ToString("0000")
                    Next
                Case "RELEASETO"
                    For i As Integer = 0 To indx
                        vals(i) = Item(i).ReleaseTo
                    Next
                Case "DESCRIPTION"
                    For i As Integer = 0 To indx
                        vals(i) = Item(i).Description
                    Next
                Case Else
                    SoundBeep()
                    ' An unknown field beeps and keeps the current order, and this marker value
                    ' stops Finally from overwriting LastFld.
                    fldName = "Oopsy"
                    Exit Sub
            End Select
            ' The loop below reads ix(i) as the current index of the item that belongs at position
            ' i.
            Sort_strs(vals, ix)
            ' Items are first copied to a temporary list because Clear empties this one while ix
            ' still refers to the old positions.
            Dim disp As New dispVisits
            For i As Integer = 0 To indx : disp.Add(Item(ix(i))) : Next
            Clear()
            ' Descending order comes from re-adding the sorted copy from its end.
            If doRev Then
                For i As Integer = indx To 0 Step -1
                    MyBase.Add(disp.Item(i))
                Next
            Else
                For i As Integer = 0 To indx : MyBase.Add(disp.Item(i)) : Next
            End If
        Catch ex As Exception
        Finally
            ' This runs on every exit path, including the early Exit Sub calls and any caught
            ' exception, except after an unknown field.
            If fldName <> "Oopsy" Then LastFld = fldName
        End Try
    End Sub
#End Region

End Class
