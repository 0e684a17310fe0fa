' Holds the displayed procedure list, a WPF-observable collection of dispProc items, and gives it
' searching, bulk enable and select flags, and reordering. Items are reordered by name, by checked
' or selected state, or by a named field. SortByField remembers the last sort in lclLastFldSorted,
' so a repeated request for the same field reverses the order instead of sorting again. Some
' reorders go through the raw Items list, which raises no change notifications. Others go through
' Me, which does. Option Compare Text makes every = and <> string test below case-insensitive.
Option Compare Text
Option Strict On

Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports NAV4_DBAcc

Public Class dispProcs : Inherits ObservableCollection(Of dispProc)
    Implements IdispList

    ''' <summary>
    ''' Format is "&lt;first item's Student_Key as 9 digits&gt;|&lt;field name&gt;". A trailing "*"
    ''' marks that PutChecks2Top has disturbed that sort since. "0|XXX" matches no real field, so
    ''' the first sort never reverses.
    ''' </summary>
    Private lclLastFldSorted As String = "0|XXX"



    Public Property LastFldSorted As String
        Get
            Return lclLastFldSorted
        End Get
        Set(ByVal value As String)
            lclLastFldSorted = value
        End Set
    End Property

    ''' <summary>
    ''' Linear search for the first item with this Proc_No. Returns -1 when there is none.
    ''' </summary>
    Public Overloads Function FindIndex(pNo As Short) As Integer

        For indx As Integer = 0 To Count() - 1
            If Me(indx).Proc_No = pNo Then Return indx
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Like the one-key overload, but both Proc_No and Seq_No must match.
    ''' </summary>
    Public Overloads Function FindIndex(pNo As Short, sNo As Integer) As Integer

        For indx As Integer = 0 To Count() - 1
            If Me(indx).Proc_No = pNo AndAlso Me(indx).Seq_No = sNo Then Return indx
        Next
        Return -1
    End Function

    Public Sub PresentationOrder()

        ' A list of zero or one items is already in order.
        Dim itmNdx As Integer = Count() - 1
        If itmNdx <= 0 Then Return

        Dim prsItms(itmNdx) As String
        Dim newIndx(itmNdx) As Integer
        For indx As Integer = 0 To itmNdx
            prsItms(indx) = Me(indx).Proc_Name
        Next

        ' Judging by its use below, Sort_strs fills newIndx so that newIndx(i) is the original
        ' index of the item that belongs at position i.
        Call SharedFns.Sort_strs(prsItms, newIndx)

        ' The items are copied out first because assigning Me(indx) in place would overwrite items
        ' that later positions still need to read.
        Dim oldItms As New dispProcs

        For indx As Integer = 0 To itmNdx
            oldItms.Add(Me(newIndx(indx)))
        Next

        For indx As Integer = 0 To itmNdx
            Me(indx) = oldItms(indx)
        Next
    End Sub


    ''' <summary>
    ''' The getter is True only when no item is disabled, so an empty list reads as True. The setter
    ''' refreshes the combo box so the changed flags are redrawn.
    ''' </summary>
    Public Overloads Property AllEnabled(cbo As ComboBox) As Boolean
        Get
            Dim retVal As Boolean = True
            For indx As Integer = 0 To Me.Count() - 1
                If Me(indx).IsEnabled = False Then
                    retVal = False
                    Exit For
                End If
            Next
            Return retVal
        End Get
        Set(ByVal value As Boolean)
            For indx As Integer = 0 To Me.Count() - 1
                Me(indx).IsEnabled = value
            Next
            Call cbo.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Same as the ComboBox overload, but the ListView is refreshed.
    ''' </summary>
    Public Overloads Property AllEnabled(lv As ListView) As Boolean
        Get
            Dim retVal As Boolean = True
            For indx As Integer = 0 To Me.Count() - 1
                If Me(indx).IsEnabled = False Then
                    retVal = False
                    Exit For
                End If
            Next
            Return retVal
        End Get
        Set(ByVal value As Boolean)
            For indx As Integer = 0 To Me.Count() - 1
                Me(indx).IsEnabled = value
            Next
            Call lv.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Exposes the inherited Count property as a function to satisfy IdispList.Count.
    ''' </summary>
    Public Overloads Function Count() As Integer Implements IdispList.Count
        Return MyBase.Count
    End Function

    Public Function CountSelected() As Integer Implements IdispList.CountSelected

        Dim retVal As Integer = 0
        For indx As Integer = 0 To Count() - 1
            If Me(indx).IsSelected = True Then retVal += 1
        Next
        Return retVal
    End Function

    Public Overloads Sub deSelectAll() Implements IdispList.deSelectAll

        For indx As Integer = 0 To Count() - 1
            Me(indx).IsSelected = False
        Next
    End Sub

    Public Overloads Sub deSelectAll(cbo As ComboBox) Implements IdispList.deSelectAll

        For indx As Integer = 0 To Count() - 1
            Me(indx).IsSelected = False
        Next
        Call cbo.Items.Refresh()
    End Sub

    Public Overloads Sub deSelectAll(lv As ListView) Implements IdispList.deSelectAll

        For indx As Integer = 0 To Count() - 1
            Me(indx).IsSelected = False
        Next
        Call lv.Items.Refresh()
    End Sub

    Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex

        For indx As Integer = 0 To Count() - 1
            If Me(indx).IsSelected Then Return indx
        Next
        Return -1
    End Function

    ''' <summary>
    ''' txt must not be Nothing, since Trim is called on it. Only txt is trimmed, not the item's
    ''' Text, and the match ignores case.
    ''' </summary>
    Public Function Get_Index(txt As String) As Integer Implements IdispList.Get_Index
        txt = txt.Trim()
        For indx As Integer = 0 To Count() - 1
            If String.Compare(txt, Me(indx).Text, True) = 0 Then Return indx
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Stable move of checked items to the top. For [A, B✓, C, D✓], B moves to 0, giving [B, A, C,
    ''' D], then D moves to 1, giving [B, D, A, C]. The count never changes, so the fixed loop bound
    ''' stays valid. Uses Me, so each move raises notifications.
    ''' </summary>
    Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top

        Dim newInd As Integer = 0
        For indx As Integer = 0 To Count() - 1

            If Me(indx).IsChecked Then
                If indx > newInd Then
                    Dim dataItm = Me(indx)
                    RemoveAt(indx)
                    Insert(newInd, dataItm)
                End If
                newInd += 1
            End If
        Next
    End Sub

    Public Sub SetChecked(indx As Integer, bool As Boolean) Implements IdispList.SetChecked
        ' Out-of-range indexes are ignored. After the re-sort, indx may no longer point at the
        ' item just changed.
        If indx < 0 OrElse indx >= Count() Then Return
        Me(indx).IsChecked = bool
        Call SortByChecked()
    End Sub

    Public Sub SetSelected(indx As Integer, bool As Boolean) Implements IdispList.SetSelected
        If indx < 0 OrElse indx >= Count() Then Return
        Me(indx).IsSelected = bool
        Call SortBySelected()
    End Sub


    ''' <summary>
    ''' Same stable move-to-top as PutChecks2Top, but done on the underlying Items list, which
    ''' bypasses the CollectionChanged events that Me.RemoveAt and Me.Insert raise.
    ''' </summary>
    Public Sub SortByChecked() Implements IdispList.SortByChecked

        Dim newIndex As Integer = 0
        For oldIndex As Integer = 0 To Items.Count - 1

            If Items.Item(oldIndex).IsChecked Then
                If newIndex < oldIndex Then

                    Dim itm1 = Items.Item(oldIndex)
                    Items.RemoveAt(oldIndex)
                    Items.Insert(newIndex, itm1)
                End If
                newIndex += 1
            End If
        Next

    End Sub

    Public Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements IdispList.SortByField

        ' A Static local in an instance method is kept per instance. It is True after a fresh
        ' ascending sort and flips on each reversal.
        Static Coll_Reversing As Boolean = False
        Dim retVal As String = ""
        Dim sameFld As Boolean = False

        Dim itmNdx As Integer
        Try
            itmNdx = Items.Count() - 1
            If itmNdx < 1 Then Return

            'If last field sorted was same as this one = reverse sort order
            Dim sepNdx = lclLastFldSorted.IndexOf("|"c)
            ' A space is appended before Substring so a "|" at the very end cannot push the start
            ' past the string. retVal becomes the previously sorted field name.
            If sepNdx > -1 Then _
                retVal = String.Concat(lclLastFldSorted, " ").Substring(sepNdx + 1).Trim

            If fldName = "Put_Checks2Top" Then
                Call PutChecks2Top()
                ' The previous field plus "*" is what the Finally block records. Because of the
                ' "*", the next request for that field fails the exact reverse test but still sets
                ' sameFld.
                fldName = retVal & "*"
                Return
            End If

            If fldName.Trim.Length = 0 Then
                fldName = "IsChecked"
                ' Forces a fresh IsChecked sort rather than a reversal, because "XXX" cannot
                ' match.
                Me.lclLastFldSorted = Me(0).Student_Key.ToString("000000000") & "|XXX"
            End If

            'Check Reversed
            If String.Concat(Me(0).Student_Key.ToString("000000000"), "|", fldName) <> lclLastFldSorted OrElse noReverse Then GoTo SortFld
Reverse:
            ' Repeatedly moves the last item forward. For [A, B, C, D], with itmNdx = 3: D goes to
            ' 0, giving [D, A, B, C]; C goes to 1, giving [D, C, A, B]; B goes to 2, giving [D, C,
            ' B, A].
            For SwapNo = itmNdx To 1 Step -1
                Dim dataItm = Items(itmNdx)
                Items.RemoveAt(itmNdx)
                Items.Insert(itmNdx - SwapNo, dataItm)
            Next
            Coll_Reversing = Not Coll_Reversing
            Return

SortFld:
            ' Ignores the "*" marker, so the same field counts as a repeat even after
            ' PutChecks2Top.
            If String.Concat(Me(0).Student_Key.ToString("000000000"), "|", fldName) = lclLastFldSorted.Replace("*", "") Then sameFld = True

            Dim strAry(itmNdx) As String
            Dim indxAry(itmNdx) As Integer

            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For indx = 0 To itmNdx
                        strAry(indx) = SharedFns.fmtBool4Sort(Me(indx).IsChecked)
                    Next

                Case "ISENABLED"
                    For indx = 0 To itmNdx
                        strAry(indx) = SharedFns.fmtBool4Sort(Me(indx).IsEnabled)
                    Next

                Case "ISSELECTED"
                    For indx = 0 To itmNdx
                        strAry(indx) = SharedFns.fmtBool4Sort(Me(indx).IsSelected)
                    Next

                Case "TEXT"
                    For indx = 0 To itmNdx
                        strAry(indx) = Me(indx).Text
                    Next

                Case "STUDENT_KEY"
                    For indx = 0 To itmNdx
                        strAry(indx) = Me(indx).Student_Key.ToString("000000000")
                    Next

                Case "PROC_NO"
                    For indx = 0 To itmNdx
                        ' Zero-padding makes string order match numeric order for values up to the
                        ' pad width. For example, 7 becomes "007", which sorts before "012",
                        ' whereas "7" would sort after "12".
                        strAry(indx) = Me(indx).Proc_No.ToString("000")
                    Next

                Case "SEQ_NO"
                    For indx = 0 To itmNdx
                        strAry(indx) = Me(indx).Seq_No.ToString("000")
                    Next

                Case "PROC_NAME"
                    For indx = 0 To itmNdx
                        strAry(indx) = Me(indx).Proc_Name
                    Next

                Case Else
                    Call SharedFns.SoundBeep()
                    ' The "Oopsy" marker stops the Finally block from recording an unknown field.
                    fldName = "Oopsy"
                    Return
            End Select

            Call SharedFns.Sort_strs(strAry, indxAry)

            Dim holdItms As New dispProcs
            For indx = 0 To itmNdx
                holdItms.Add(Me(indxAry(indx)))
            Next

            ' Clear and Add go through Me, so bound views receive a reset followed by adds.
            Call Me.Clear()

            For indx = 0 To itmNdx
                Me.Add(holdItms(indx))
            Next

            ' After a fresh sort of the same field, a jump back to Reverse restores descending
            ' order when Coll_Reversing is True.
            If sameFld AndAlso noReverse = False AndAlso Coll_Reversing Then GoTo Reverse
            Coll_Reversing = True
        Catch ex As Exception
            'do Nothing
        Finally
            ' Runs on every exit, including the early Returns and swallowed exceptions. It records
            ' the current first item's key with the field name.
            If fldName <> "Oopsy" AndAlso Items.Count > 0 Then _
                lclLastFldSorted = Me(0).Student_Key.ToString("000000000") & "|" & fldName
        End Try
    End Sub

    ''' <summary>
    ''' Same as SortByChecked, but it moves selected items to the top. It also uses the raw Items
    ''' list, so no change notifications are raised.
    ''' </summary>
    Public Sub SortBySelected() Implements IdispList.SortBySelected

        Dim newIndex As Integer = 0
        For oldIndex As Integer = 0 To Items.Count - 1

            If Items.Item(oldIndex).IsSelected Then
                If newIndex < oldIndex Then

                    Dim itm1 = Items.Item(oldIndex)
                    Items.RemoveAt(oldIndex)
                    Items.Insert(newIndex, itm1)
                End If
                newIndex += 1
            End If
        Next

    End Sub

End Class
