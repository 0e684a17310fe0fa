' Holds the immunization-requirement rows shown in a WPF ComboBox or ListView and implements the
' shared list interface over them. Flag helpers set or clear IsEnabled and IsSelected on every row
' and, when given a control, refresh its items so the change is redrawn. Reordering happens in
' place: checked or selected rows are moved to the front, and SortByField sorts by a named field.
' SortByField remembers the last field per instance, so asking for the same field again reverses
' the order instead of sorting it again. Option Compare Text makes the = string tests here,
' including the field-name tests, case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows.Controls

Public Class dispImmReqs
    Inherits ObservableCollection(Of dispImmReq)
    Implements NAV4_DBAcc.IdispList

#Region "Properties"


    ''' <summary>
    ''' The getter ignores the control and returns True for an empty list. The setter writes
    ''' IsEnabled on each row, then calls Items.Refresh on cbo so the control re-reads its rows.
    ''' </summary>
    Public Property AllEnabled(ByVal cbo As ComboBox) As Boolean
        Get
            For indx As Integer = 0 To Me.Count - 1
                If Not Item(indx).IsEnabled Then Return False
            Next
            Return True
        End Get
        Set(value As Boolean)
            For indx As Integer = 0 To Me.Count - 1
                Item(indx).IsEnabled = value
            Next
            cbo.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Same as the ComboBox overload, but it refreshes the ListView instead.
    ''' </summary>
    Public Property AllEnabled(ByVal lv As ListView) As Boolean
        Get
            For indx As Integer = 0 To Me.Count - 1
                If Not Item(indx).IsEnabled Then Return False
            Next
            Return True
        End Get
        Set(value As Boolean)
            For indx As Integer = 0 To Me.Count - 1
                Item(indx).IsEnabled = value
            Next
            lv.Items.Refresh()
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Linear search by Immunization_Number that returns the first matching position, or -1 when no
    ''' row matches or the list is empty.
    ''' </summary>
    Public Function FindIndex(ByVal immNo As Integer) As Integer
        For indx As Integer = 0 To Me.Count - 1
            If Item(indx).Immunization_Number = immNo Then Return indx
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Counts through the base collection; the loops in this class reach it via Me.Count.
    ''' </summary>
    Public Function Count() As Integer Implements NAV4_DBAcc.IdispList.Count
        Return MyBase.Count
    End Function

    Public Function CountSelected() As Integer Implements NAV4_DBAcc.IdispList.CountSelected
        Dim retVal As Integer = 0
        For indx As Integer = 0 To Me.Count - 1
            If Item(indx).IsSelected Then retVal += 1
        Next
        Return retVal
    End Function

    Public Sub deSelectAll() Implements NAV4_DBAcc.IdispList.deSelectAll
        For indx As Integer = 0 To Me.Count - 1
            Item(indx).IsSelected = False
        Next indx
    End Sub


    ''' <summary>
    ''' Clears IsSelected on every row, then refreshes cbo so the cleared state is redrawn; the
    ''' ListView overload below does the same for its control.
    ''' </summary>
    Public Sub deSelectAll(cbo As ComboBox) Implements NAV4_DBAcc.IdispList.deSelectAll
        For indx As Integer = 0 To Me.Count - 1
            Item(indx).IsSelected = False
        Next indx
        cbo.Items.Refresh()
    End Sub

    Public Sub deSelectAll(lv As ListView) Implements NAV4_DBAcc.IdispList.deSelectAll
        For indx As Integer = 0 To Me.Count - 1
            Item(indx).IsSelected = False
        Next indx
        lv.Items.Refresh()
    End Sub


    ''' <summary>
    ''' Returns the position of the first row with IsSelected set, or -1. Right after SetSelected
    ''' the selected rows sit at the front, so the result is then 0 whenever any row is selected.
    ''' </summary>
    Public Function FirstSelectedIndex() As Integer Implements NAV4_DBAcc.IdispList.FirstSelectedIndex
        For indx As Integer = 0 To Me.Count - 1
            If Item(indx).IsSelected Then Return indx
        Next indx
        Return -1
    End Function

    'Index Begins at 0 indicating the first item found
    Public Function Get_Index(ByVal txt As String) As Integer Implements NAV4_DBAcc.IdispList.Get_Index
        ' Only the argument is trimmed, and the comparison ignores case and returns the first
        ' match. So " abc " finds a row whose Text is ABC, but a row stored as "abc " is not
        ' matched.
        txt = txt.Trim               ' remove trailing spces
        For i As Integer = 0 To Me.Count - 1
            If String.Compare(txt, Item(i).Text, True) = 0 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Moves checked rows to the front, keeping the relative order of both the checked and the
    ''' unchecked rows; indx2 is the next free front slot. Example with B and D checked: A, B, C, D
    ''' becomes B, A, C, D and then B, D, A, C.
    ''' </summary>
    Public Sub PutChecks2Top() Implements NAV4_DBAcc.IdispList.PutChecks2Top
        Dim indx2 As Integer = 0                                        ' location to put 
        For indx As Integer = 0 To Me.Count - 1
            If Item(indx).IsChecked Then
                If indx > indx2 Then
                    Dim tmpMRR As dispImmReq = Item(indx)
                    ' The row is inserted at indx2, which is lower than indx, so the rows from
                    ' indx2 to indx-1 each move one place later. The row now at indx was therefore
                    ' already visited, and the loop continues safely.
                    Me.RemoveAt(indx)
                    Me.Insert(indx2, tmpMRR)
                End If
                indx2 += 1
            End If
        Next indx
    End Sub

    ''' <summary>
    ''' An index outside 0..Count-1 is ignored. After the flag is set, the whole list is reordered
    ''' with checked rows first, so indx may then point at a different row.
    ''' </summary>
    Public Sub SetChecked(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetChecked
        If (indx >= 0 AndAlso indx < Me.Count()) Then
            Item(indx).IsChecked = bool
            Call SortByChecked()
        End If
    End Sub

    ''' <summary>
    ''' Same as SetChecked but for IsSelected, followed by SortBySelected.
    ''' </summary>
    Public Sub SetSelected(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetSelected
        If (indx >= 0 AndAlso indx < Me.Count()) Then
            Item(indx).IsSelected = bool
            Call SortBySelected()
        End If
    End Sub

    ''' <summary>
    ''' Same stable move-to-front as PutChecks2Top, but it goes through the inner Items list. That
    ''' bypasses ObservableCollection's change notifications, so bound controls are not told of the
    ''' new order.
    ''' </summary>
    Public Sub SortByChecked() Implements NAV4_DBAcc.IdispList.SortByChecked
        Dim indx2 As Integer = 0                                        ' location to put 

        For indx As Integer = 0 To Items.Count - 1
            If Items(indx).IsChecked() Then
                If indx > indx2 Then
                    Dim tmpImm As dispImmReq = Items(indx)
                    Items.RemoveAt(indx)
                    Items.Insert(indx2, tmpImm)
                End If
                indx2 += 1
            End If
        Next
    End Sub

    Public Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements NAV4_DBAcc.IdispList.SortByField
        ' Static locals keep their values between calls on the same instance. PrevFldName holds
        ' the last field sorted, with a trailing * after Put_Checks2Top; Reversed is set True by
        ' each fresh sort and flipped by each in-place reversal.
        Static PrevFldName As String = ""             ' to alternate asc vs desc whenever successive calls made using same fld name
        Static Reversed As Boolean = False
        Dim FldReversed As Boolean = False
        Dim fldReversing As Integer

        Try
            fldReversing = Items.Count() - 1
            ' With zero or one row nothing moves, but Finally still records fldName as
            ' PrevFldName.
            If fldReversing < 1 Then Exit Sub        ' no reason to sort

            ' Moves checked rows to the front and makes PrevFldName the previous field plus *. The
            ' next request for that field then sorts afresh with FldReversed set, rather than just
            ' reversing.
            If fldName = "Put_Checks2Top" Then
                Call PutChecks2Top()
                fldName = PrevFldName & "*"
                Exit Sub
            End If

            ' A blank name sorts by IsChecked; setting PrevFldName to XXX makes the repeat test
            ' below fail, so a fresh sort runs.
            If fldName.Trim.Length = 0 Then
                fldName = "IsChecked"
                PrevFldName = "XXX"
            End If

            ' Same field as last time and reversal allowed, so the current order is reversed in
            ' place without re-sorting. The moves use Items here, so no CollectionChanged is
            ' raised.
            If fldName = PrevFldName AndAlso Not noReverse Then
Do_Reverse:
                For indx As Integer = fldReversing To 1 Step -1
                    Dim tmpImm As dispImmReq = Items(fldReversing)
                    Items.RemoveAt(fldReversing)
                    Items.Insert(fldReversing - indx, tmpImm)
                Next
                Reversed = Not Reversed
                Exit Sub
            End If

            ' True when the previous call was Put_Checks2Top after a sort on this field, e.g.
            ' PrevFldName Text* with fldName Text.
            If fldName = PrevFldName.Replace("*", "") Then FldReversed = True
            ' Both arrays have fldReversing+1 slots, one per row; newSort holds each row's sort
            ' key as a string.
            Dim newSort(fldReversing) As String, newOrder(fldReversing) As Integer
            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For indx As Integer = 0 To fldReversing
                        newSort(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Item(indx).IsChecked)
                    Next
                Case "ISENABLED"
                    For indx As Integer = 0 To fldReversing
                        newSort(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Item(indx).IsEnabled)
                    Next
                Case "ISSELECTED"
                    For indx As Integer = 0 To fldReversing
                        newSort(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Item(indx).IsSelected)
                    Next
                Case "TEXT"
                    For indx As Integer = 0 To fldReversing
                        newSort(indx) = Item(indx).Text
                    Next
                Case "IMMUNIZATION_NUMBER"
                    For indx As Integer = 0 To fldReversing
                        ' Zero padding makes string order follow numeric order for values 0 to
                        ' 9999, e.g. 7 and 12 become 0007 and 0012.
                        newSort(indx) = Item(indx).Immunization_Number.ToString("0000")
                    Next
                Case "NUM_REQUIRED"
                    For indx As Integer = 0 To fldReversing
                        ' Two-digit padding, so string order follows numeric order for 0 to 99.
                        newSort(indx) = Item(indx).Num_Required.ToString("00")
                    Next
                ' Unknown field: beep and leave the order unchanged. The Oopsy marker stops
                ' Finally from overwriting PrevFldName, so repeating the previous field still
                ' reverses.
                Case Else
                    NAV4_DBAcc.SharedFns.SoundBeep()
                    fldName = "Oopsy"
                    Exit Sub
            End Select

            ' Afterwards, newOrder is read as the original row index for each sorted position.
            NAV4_DBAcc.SharedFns.Sort_strs(newSort, newOrder)
            ' Rows are gathered into a separate list first because newOrder indexes the current
            ' order, which Clear would discard.
            Dim tmpImms As New dispImmReqs()
            For indx As Integer = 0 To fldReversing
                tmpImms.Add(Items.Item(newOrder(indx)))
            Next

            ' Clear raises a Reset and each Add raises an Add notification, so bound controls see
            ' the new order.
            Me.Clear()
            For indx As Integer = 0 To fldReversing
                Me.Add(tmpImms.Item(indx))
            Next
            ' When returning to a field after Put_Checks2Top, the fresh ascending sort is reversed
            ' if Reversed is True, and that reversal flips Reversed. Otherwise Reversed is set
            ' True.
            If FldReversed AndAlso Not noReverse AndAlso Reversed Then GoTo Do_Reverse
            Reversed = True

        Catch ex As Exception

        Finally
            ' Runs on every exit, including the early Exit Sub paths and after a swallowed
            ' exception, so the field name is remembered for the next call.
            If fldName <> "Oopsy" Then PrevFldName = fldName
        End Try

    End Sub

    ''' <summary>
    ''' Moves selected rows to the front in their existing order, again through Items without
    ''' raising change notifications.
    ''' </summary>
    Public Sub SortBySelected() Implements NAV4_DBAcc.IdispList.SortBySelected
        Dim indx2 As Integer = 0                                        ' location to put 

        For indx As Integer = 0 To Items.Count - 1
            If Items(indx).IsSelected() Then
                If indx > indx2 Then
                    Dim tmpImm As dispImmReq = Items(indx)
                    Items.RemoveAt(indx)
                    Items.Insert(indx2, tmpImm)
                End If
                indx2 += 1
            End If
        Next
    End Sub

#End Region

End Class
