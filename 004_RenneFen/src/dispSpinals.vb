' Holds the spinal display rows shown in a WPF ComboBox or ListView and implements the shared list
' interface over them. Enabled flags can be tested or set across all rows, with the given control
' refreshed afterwards. Rows are found by text and reordered in place: checked rows move to the
' front, or SortByField sorts by a named field, including the left and right checked flags. Asking
' SortByField for the same field twice in a row reverses the order instead of sorting again, using
' state kept per instance. Option Compare Text makes the = string tests, including the field-name
' tests, case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows.Controls

Public Class dispSpinals
    Inherits ObservableCollection(Of dispSpinal)
    Implements NAV4_DBAcc.IdispList

#Region "Properties"
    ''' <summary>
    ''' The getter is True for an empty list; the setter writes IsEnabled on every row, then calls
    ''' Items.Refresh on cbo so the control re-reads the rows.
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
    ''' ListView counterpart of the ComboBox overload.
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
    Public Function Count() As Integer Implements NAV4_DBAcc.IdispList.Count
        Return MyBase.Count
    End Function

    Public Function CountSelected() As Integer Implements NAV4_DBAcc.IdispList.CountSelected
        Return 0
    End Function

    Public Sub deSelectAll() Implements NAV4_DBAcc.IdispList.deSelectAll
    End Sub

    Public Sub deSelectAll(cbo As ComboBox) Implements NAV4_DBAcc.IdispList.deSelectAll
    End Sub

    Public Sub deSelectAll(lv As ListView) Implements NAV4_DBAcc.IdispList.deSelectAll

    End Sub

    Public Function FirstSelectedIndex() As Integer Implements NAV4_DBAcc.IdispList.FirstSelectedIndex
        Return -1
    End Function

    'Index Begins at 0 indicating the first item found
    Public Function Get_Index(ByVal txt As String) As Integer Implements NAV4_DBAcc.IdispList.Get_Index
        ' Only the argument is trimmed, and the comparison ignores case and returns the first
        ' match. So " abc " finds a row whose Text is ABC, but a row stored with trailing spaces
        ' is not matched.
        txt = txt.Trim               ' remove trailing spces

        For i As Integer = 0 To Me.Count - 1
            If String.Compare(txt, Item(i).Text, True) = 0 Then Return i
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Stable move of checked rows to the front, with indx2 as the next free front slot. Each move
    ''' takes a row from a later position, so the rows it shifts were already visited and the loop
    ''' index stays valid.
    ''' </summary>
    Public Sub PutChecks2Top() Implements NAV4_DBAcc.IdispList.PutChecks2Top
        Dim indx2 As Integer = 0                                        ' location to put 
        For indx As Integer = 0 To Me.Count - 1
            If Item(indx).IsChecked Then
                If indx > indx2 Then
                    Dim tmpMRR As dispSpinal = Item(indx)
                    Me.RemoveAt(indx)
                    Me.Insert(indx2, tmpMRR)
                End If
                indx2 += 1
            End If
        Next indx
    End Sub

    Public Sub SetChecked(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetChecked

    End Sub

    Public Sub SetSelected(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetSelected

    End Sub

    Public Sub SortByChecked() Implements NAV4_DBAcc.IdispList.SortByChecked

    End Sub

    Public Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements NAV4_DBAcc.IdispList.SortByField
        ' Static locals persist per instance between calls. PrevFldName holds the last field
        ' sorted, with a trailing * after Put_Checks2Top; Reversed is set True by each fresh sort
        ' and flipped by each in-place reversal.
        Static PrevFldName As String = ""             ' to alternate asc vs desc whenever successive calls made using same fld name
        Static Reversed As Boolean = False
        Dim FldReversed As Boolean = False
        Dim fldReversing As Integer

        Try
            fldReversing = Items.Count() - 1
            ' With zero or one row nothing moves, but Finally still records the field name.
            If fldReversing < 1 Then Exit Sub        ' no reason to sort

            ' Moves checked rows up and marks PrevFldName with *, so the next request for that
            ' field sorts afresh with FldReversed set instead of just reversing.
            If fldName = "Put_Checks2Top" Then
                Call PutChecks2Top()
                fldName = PrevFldName & "*"
                Exit Sub
            End If

            ' Blank means IsChecked; setting PrevFldName to XXX makes the repeat test fail, so a
            ' fresh sort runs.
            If fldName.Trim.Length = 0 Then
                fldName = "IsChecked"
                PrevFldName = "XXX"
            End If

            ' Same field as last time and reversal allowed, so the current order is flipped rather
            ' than sorted again.
            If fldName = PrevFldName AndAlso Not noReverse Then
Do_Reverse:
                ' Moves the last item forward each pass: A, B, C, D becomes D, A, B, C, then D, C,
                ' A, B, then D, C, B, A. The collection's own methods are used, so CollectionChanged is raised.
                For indx As Integer = fldReversing To 1 Step -1
                    Dim tmpMRR As dispSpinal = Items(fldReversing)
                    Me.RemoveAt(fldReversing)
                    Me.Insert(fldReversing - indx, tmpMRR)
                Next
                Reversed = Not Reversed
                Exit Sub
            End If

            ' For example, PrevFldName CheckedLeft* with fldName CheckedLeft sets FldReversed.
            If fldName = PrevFldName.Replace("*", "") Then FldReversed = True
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
                Case "CHECKEDLEFT"
                    For indx As Integer = 0 To fldReversing
                        newSort(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Item(indx).CheckedLeft)
                    Next
                Case "CHECKEDRIGHT"
                    For indx As Integer = 0 To fldReversing
                        newSort(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Item(indx).CheckedRight)
                    Next
                ' Unknown name: beep and keep the order. The Oopsy marker makes Finally leave
                ' PrevFldName unchanged.
                Case Else
                    NAV4_DBAcc.SharedFns.SoundBeep()
                    fldName = "Oopsy"
                    Exit Sub
            End Select

            ' Afterwards, newOrder is read as the original index of the row for each sorted
            ' position.
            NAV4_DBAcc.SharedFns.Sort_strs(newSort, newOrder)
            ' Rows are copied out before Clear because newOrder refers to positions in the old
            ' order.
            Dim tmpMRRs As New dispSpinals()
            For indx As Integer = 0 To fldReversing
                tmpMRRs.Add(Items.Item(newOrder(indx)))
            Next

            ' Clear raises a Reset and each Add raises an Add notification, so bound controls see
            ' the new order.
            Me.Clear()
            For indx As Integer = 0 To fldReversing
                Me.Add(tmpMRRs.Item(indx))
            Next
            ' After Put_Checks2Top, a fresh sort on the earlier field is reversed when Reversed is
            ' True, and that reversal flips Reversed. Otherwise Reversed becomes True.
            If FldReversed AndAlso Not noReverse AndAlso Reversed Then GoTo Do_Reverse
            Reversed = True

        Catch ex As Exception

        Finally
            ' Runs on every exit path, including the early Exit Sub paths and swallowed
            ' exceptions.
            If fldName <> "Oopsy" Then PrevFldName = fldName
        End Try

    End Sub

    Public Sub SortBySelected() Implements NAV4_DBAcc.IdispList.SortBySelected

    End Sub
#End Region

End Class
