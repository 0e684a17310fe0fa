' Holds dispAA2Note items as an observable collection for WPF combo boxes and list views,
' implementing the IdispList selection, checking and sorting contract. The main constructor turns
' an AlertGeneral's notes into display items, dropping blank notes dated today from the source
' unless asked to keep them, and then calls PresentationOrder to order the items by entry date.
' The bulk helpers walk every item to set or test IsEnabled, IsSelected or ShowConfidential, and
' the overloads that take a control refresh its Items view afterwards. SortByField reorders by any
' note property and remembers, per instance, the last field and direction, so repeating a field
' reverses the list.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports NAV4_DBAcc

Public Class dispAA2Notes
    Inherits ObservableCollection(Of dispAA2Note)
    Implements IdispList

    Public Sub New()
    End Sub

    ''' <summary>
    ''' alrts is changed in place: qualifying blank notes are removed from alrts.Notes, so the
    ''' caller's object loses them too. Walking backward keeps RemoveAt from skipping the next note.
    ''' Inserting each later-visited note at 0 leaves the collection in the order of the remaining
    ''' source notes until PresentationOrder reorders it.
    ''' </summary>
    Public Sub New(ByRef alrts As AlertGeneral, Optional ByVal includeBlanks As Boolean = False)
        For t As Integer = alrts.Notes.Count - 1 To 0 Step -1
            If Not (includeBlanks) AndAlso alrts.Notes(t).Notes.Trim.Length = 0 AndAlso alrts.Notes(t).DateOfEntry = Today Then
                alrts.Notes.RemoveAt(t)
            Else
                If Count() = 0 Then
                    Dim anDisp As New dispAA2Note(alrts.Notes(t))
                    MyBase.Add(anDisp)
                Else
                    Dim anDisp As New dispAA2Note(alrts.Notes(t))
                    MyBase.Insert(0, anDisp)
                End If
            End If
        Next t
        PresentationOrder()
    End Sub

#Region " helpers "

    ''' <summary>
    ''' Finds a note by its Alert_No and Seq_No pair, returning the first match's position or -1.
    ''' </summary>
    Public Function FindIndex(ByVal alrtNo As Short, ByVal seqNo As Short) As Integer
        For t As Integer = 0 To Count() - 1
            Dim anNote As dispAA2Note = MyBase.Item(t)
            If anNote.Alert_No = alrtNo AndAlso anNote.Seq_No = seqNo Then
                Return t
            End If
            anNote = Nothing
        Next t
        Return -1
    End Function

    ''' <summary>
    ''' Sets the flag on every note, which switches whether each confidential note's Notes returns
    ''' its text or "".
    ''' </summary>
    Public Sub ShowConfidential(ByVal show As Boolean)
        For t As Integer = 0 To Count() - 1
            MyBase.Item(t).ShowConfidential = show
        Next t
    End Sub

#Region " Combobox "
    ''' <summary>
    ''' The getter is True for an empty list and False as soon as one item is disabled. The setter
    ''' applies the value to every item and then refreshes the combo box so its item templates pick
    ''' up the change.
    ''' </summary>
    Public Property AllEnabled(ByVal cbo As ComboBox) As Boolean
        Get
            Dim allEnbld As Boolean = True
            For t As Integer = 0 To Count() - 1
                If MyBase.Item(t).IsEnabled = False Then
                    allEnbld = False
                    Exit For
                End If
            Next t
            Return allEnbld
        End Get
        Set(ByVal value As Boolean)
            For t As Integer = 0 To Count() - 1
                MyBase.Item(t).IsEnabled = value
            Next t
            cbo.Items.Refresh()
        End Set
    End Property
#End Region

#Region " listview "
    ''' <summary>
    ''' Same contract as the ComboBox overload, but it refreshes the list view instead.
    ''' </summary>
    Public Property AllEnabled(ByVal lv As ListView) As Boolean
        Get
            Dim allEnbld As Boolean = True
            For t As Integer = 0 To Count() - 1
                If MyBase.Item(t).IsEnabled = False Then
                    allEnbld = False
                    Exit For
                End If
            Next t
            Return allEnbld
        End Get
        Set(ByVal value As Boolean)
            For t As Integer = 0 To Count() - 1
                MyBase.Item(t).IsEnabled = value
            Next t
            lv.Items.Refresh()
        End Set
    End Property
#End Region

    Public Function Count() As Integer Implements IdispList.Count
        Return MyBase.Count
    End Function

    Public Function CountSelected() As Integer Implements IdispList.CountSelected
        Dim anItms As Integer = 0
        For t As Integer = 0 To Count() - 1
            If MyBase.Item(t).IsSelected Then anItms += 1
        Next t
        Return anItms
    End Function

    Public Sub deSelectAll() Implements IdispList.deSelectAll
        For t As Integer = 0 To Count() - 1
            MyBase.Item(t).IsSelected = False
        Next t
    End Sub

    ''' <summary>
    ''' Clears IsSelected on every item; the control overloads then refresh that control's Items
    ''' view.
    ''' </summary>
    Public Sub deSelectAll(ByVal cbo As ComboBox) Implements IdispList.deSelectAll
        For t As Integer = 0 To Count() - 1
            MyBase.Item(t).IsSelected = False
        Next t
        cbo.Items.Refresh()
    End Sub

    Public Sub deSelectAll(ByVal lv As ListView) Implements IdispList.deSelectAll
        For t As Integer = 0 To Count() - 1
            MyBase.Item(t).IsSelected = False
        Next t
        lv.Items.Refresh()
    End Sub

    Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
        For t As Integer = 0 To Count() - 1
            If MyBase.Item(t).IsSelected Then Return t
        Next t
        Return -1
    End Function

    ''' <summary>
    ''' Compares txt, after trimming, against each item's Text ("initials - date") ignoring case,
    ''' and returns the first match or -1.
    ''' </summary>
    Public Function Get_Index(ByVal txt As String) As Integer Implements IdispList.Get_Index
        txt = txt.Trim
        For t As Integer = 0 To Count() - 1
            If String.Compare(txt, MyBase.Item(t).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return t
        Next t
        Return -1
    End Function

    ''' <summary>
    ''' Builds a sort key for each item by turning "MM/dd/yy" into "yy/MM/dd", so "03/05/24" becomes
    ''' "24/03/05" and string order follows year, then month, then day. Blank dates get two spaces,
    ''' and text without exactly three "/" parts is used as is. Lists of zero or one item are left
    ''' alone.
    ''' </summary>
    Public Sub PresentationOrder()
        Dim lclNdx As Integer = Count() - 1
        If lclNdx <= 0 Then Exit Sub

        Dim S As String
        Dim iDates(lclNdx) As String
        Dim iNdxs(lclNdx) As Integer
        Dim vDate() As String
        For t As Integer = 0 To lclNdx
            If MyBase.Item(t).DateOfEntry.Trim.Length = 0 Then
                S = "  "
            ElseIf MyBase.Item(t).DateOfEntry.Contains("/") Then
                vDate = MyBase.Item(t).DateOfEntry.Split("/"c)
                If vDate.Length = 3 Then
                    S = vDate(2) & "/" & vDate(0) & "/" & vDate(1)
                Else
                    S = MyBase.Item(t).DateOfEntry
                End If
            Else
                S = MyBase.Item(t).DateOfEntry
            End If
            iDates(t) = S
        Next t
        ' iNdxs receives item positions in the order Sort_strs gives the keys; reading it from the
        ' end below puts the items in the reverse of that order.
        Sort_strs(iDates, iNdxs)

        Dim anCol As New dispAA2Notes
        For t As Integer = lclNdx To 0 Step -1
            anCol.Add(MyBase.Item(iNdxs(t)))
        Next t

        ' Items are copied back slot by slot, so the collection raises one replace notification
        ' per item.
        For t As Integer = 0 To lclNdx
            MyBase.Item(t) = anCol(t)
        Next t
    End Sub

    ''' <summary>
    ''' Moves checked items to the front while keeping the relative order of both the checked and
    ''' the unchecked items. Example: [A, B✓, C, D✓] becomes [B, A, C, D] at t = 1 and then [B, D,
    ''' A, C] at t = 3. Each move takes an item from t to lclIdx ≤ t, so items not yet visited stay
    ''' after t.
    ''' </summary>
    Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
        Dim lclIdx As Integer = 0
        For t As Integer = 0 To Count() - 1
            If MyBase.Item(t).IsChecked Then
                If t > lclIdx Then
                    Dim anItem As dispAA2Note = MyBase.Item(t)
                    Me.RemoveAt(t)
                    MyBase.Insert(lclIdx, anItem)
                End If
                lclIdx += 1
            End If
        Next t

    End Sub

    Public Sub SetChecked(ByVal indx As Integer, ByVal bool As Boolean) Implements IdispList.SetChecked

    End Sub

    Public Sub SetSelected(ByVal indx As Integer, ByVal bool As Boolean) Implements IdispList.SetSelected

    End Sub


    Public Sub SortByChecked() Implements IdispList.SortByChecked

    End Sub

    ''' <summary>
    ''' The Static locals are kept per instance. lclLstSorted holds the last field name. lclReversed
    ''' is set True after a fresh sort and flipped by each reversal. Option Compare Text makes the
    ''' field-name comparisons ignore case.
    ''' </summary>
    Public Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements IdispList.SortByField
        Static lclLstSorted As String = ""
        Static lclReversed As Boolean = False
        Dim lclSort As Boolean = False

        Try
            Dim lclNdx As Integer = Me.Items.Count - 1
            ' With fewer than two items nothing moves, but the Finally still records fldName as
            ' the last field sorted.
            If lclNdx < 1 Then Exit Sub

            ' This pseudo-field moves checked items up and records the previous field with a
            ' trailing "*", so the next call on that field re-sorts instead of only reversing.
            If fldName = "Put_Checks2Top" Then
                Me.PutChecks2Top()
                fldName = lclLstSorted & "*"
                Exit Sub
            End If

            ' An empty name sorts by IsChecked, and setting "XXX" keeps the reversal branch below
            ' from being taken.
            If fldName.Trim.Length = 0 Then
                fldName = "IsChecked"
                lclLstSorted = "XXX"
            End If

            ' Repeating the last field (unless noReverse is set) only reverses the current order.
            ' Each pass takes the last item and inserts it at lclNdx - t. For [A, B, C], t = 2
            ' gives [C, A, B] and t = 1 gives [C, B, A].
            If fldName = lclLstSorted AndAlso Not noReverse Then
Reverse:
                For t As Integer = lclNdx To 1 Step -1
                    Dim anItem As dispAA2Note = Me.Items.Item(lclNdx)
                    Me.Items.RemoveAt(lclNdx)
                    Me.Items.Insert(lclNdx - t, anItem)
                Next t
                lclReversed = Not (lclReversed)
                Exit Sub
            End If

            ' lclSort is True only when the previous call was Put_Checks2Top after this same
            ' field, or when this same field is repeated with noReverse.
            If fldName = lclLstSorted.Replace("*", "") Then lclSort = True
            Dim iList(lclNdx) As String
            Dim iNdxs(lclNdx) As Integer
            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For t As Integer = 0 To lclNdx
                        iList(t) = fmtBool4Sort(MyBase.Item(t).IsChecked)
                    Next t
                Case "ISENABLED"
                    For t As Integer = 0 To lclNdx
                        iList(t) = fmtBool4Sort(MyBase.Item(t).IsEnabled)
                    Next t
                Case "ISSELECTED"
                    For t As Integer = 0 To lclNdx
                        iList(t) = fmtBool4Sort(MyBase.Item(t).IsSelected)
                    Next t
                Case "TEXT"
                    For t As Integer = 0 To lclNdx
                        iList(t) = MyBase.Item(t).Text
                    Next t
                ' Numbers are zero-padded to a fixed width so that string order matches numeric
                ' order, e.g. Alert_No 7 sorts as "07" before "12".
                Case "STUDENT_KEY"
                    For t As Integer = 0 To lclNdx
                        iList(t) = MyBase.Item(t).Student_Key.ToString("000000000")
                    Next t
                Case "ALERT_NO"
                    For t As Integer = 0 To lclNdx
                        iList(t) = MyBase.Item(t).Alert_No.ToString("00")
                    Next t
                Case "SEQ_NO"
                    For t As Integer = 0 To lclNdx
                        iList(t) = MyBase.Item(t).Seq_No.ToString("00")
                    Next t
                Case "CONFIDENTIAL"
                    For t As Integer = 0 To lclNdx
                        iList(t) = fmtBool4Sort(MyBase.Item(t).Confidential)
                    Next t
                Case "DATEOFENTRY"
                    For t As Integer = 0 To lclNdx
                        iList(t) = fmtDate4Sort(MyBase.Item(t).DateOfEntry)
                    Next t
                Case "NURSEINITIALS"
                    For t As Integer = 0 To lclNdx
                        iList(t) = MyBase.Item(t).NurseInitials
                    Next t
                Case "NOTES"
                    For t As Integer = 0 To lclNdx
                        iList(t) = MyBase.Item(t).Notes
                    Next t
                ' An unknown field beeps and leaves the order untouched, and "Oopsy" stops the
                ' Finally from recording it.
                Case Else
                    SoundBeep()
                    fldName = "Oopsy"
                    Exit Sub
            End Select

            Sort_strs(iList, iNdxs)

            ' Reorders by clearing and re-adding the items in Sort_strs's order, so observers see
            ' a reset followed by one add per item.
            Dim anCol As New dispAA2Notes
            For t As Integer = 0 To lclNdx
                anCol.Add(MyBase.Item(iNdxs(t)))
            Next t
            Me.Clear()
            For t As Integer = 0 To lclNdx
                MyBase.Add(anCol(t))
            Next t

            ' After a re-sort flagged by lclSort, the list is reversed again when lclReversed is
            ' True, so the direction still alternates with that of the previous sort on this
            ' field.
            If lclSort AndAlso lclReversed Then GoTo Reverse

            lclReversed = True

        Catch ex As Exception
        Finally
            ' Runs on every exit, including the early Exit Sub paths and any exception, which the
            ' empty Catch discards; only the unknown-field path leaves the last field unchanged.
            If fldName <> "Oopsy" Then
                lclLstSorted = fldName
            End If
        End Try
    End Sub

    Public Sub SortBySelected() Implements IdispList.SortBySelected

    End Sub
#End Region

End Class
