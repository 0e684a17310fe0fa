' Keeps an observable list of dispIHP display rows that a WPF ComboBox or ListView binds to, and
' implements the shared IdispList operations on it. These are lookups by IHP number, sequence or
' text, bulk enable and deselect, and reordering that floats checked or selected rows to the top.
' SortByField remembers the last field and its direction per collection, so asking for the same
' field again reverses the order instead of sorting again. Option Compare Text makes the plain =
' string tests ignore case, such as the field-name comparisons in SortByField.
Option Compare Text
Imports System.Collections.ObjectModel
Imports System.Windows

Imports NAV4_DBAcc
Imports DorvaLor
Imports RenneFen.ProjStuf

Public Class dispIHPs : Inherits ObservableCollection(Of dispIHP) : Implements NAV4_DBAcc.IdispList
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Linear scan that returns the position of the first row with this IHP number, or -1 when none
    ''' matches. When several rows share an IHP number only the earliest is found; the overload
    ''' below also matches Seq_No.
    ''' </summary>
    Public Function FindIndex(ihpNo As Short) As Integer
        For X As Integer = 0 To Count() - 1
            If Me(X).IHP_No = ihpNo Then Return X
        Next

        Return -1
    End Function

    Public Function FindIndex(ihpNo As Short, sNo As Integer) As Integer
        For X As Integer = 0 To Count() - 1
            If Me(X).IHP_No = ihpNo AndAlso Me(X).Seq_No = sNo Then Return X
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Reads true only when every row is enabled, so an empty list reads true. Setting it enables
    ''' or disables every row and then refreshes the passed control's item view so its templates
    ''' redraw; the ListView overload below does the same.
    ''' </summary>
    Public Property AllEnabled(cbo As Controls.ComboBox) As Boolean
        Get
            Dim allEnab As Boolean = True
            For X As Integer = 0 To Count() - 1
                If Not Me(X).IsEnabled Then
                    allEnab = False : Exit For
                End If
            Next
            Return allEnab
        End Get
        Set(ByVal value As Boolean)
            For X As Integer = 0 To Count() - 1
                Me(X).IsEnabled = value
            Next

            cbo.Items.Refresh()
        End Set
    End Property

    Public Property AllEnabled(lv As Controls.ListView) As Boolean
        Get
            Dim allEnab As Boolean = True
            For X As Integer = 0 To Count() - 1
                If Not Me(X).IsEnabled Then
                    allEnab = False : Exit For
                End If
            Next

            Return allEnab

        End Get
        Set(ByVal value As Boolean)
            For X As Integer = 0 To Count() - 1
                Me(X).IsEnabled = value
            Next

            lv.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Satisfies IdispList.Count. The loops in this class evaluate it once when each For starts, so
    ''' their bound stays fixed while the loop runs.
    ''' </summary>
    Public Function Count() As Integer Implements NAV4_DBAcc.IdispList.Count
        Return MyBase.Count
    End Function

    Public Function CountSelected() As Integer Implements NAV4_DBAcc.IdispList.CountSelected
        Dim cntSel As Integer = 0
        For X As Integer = 0 To Count() - 1
            If Me(X).IsSelected Then cntSel += 1
        Next

        Return cntSel
    End Function

    ''' <summary>
    ''' Clears IsSelected on every row and leaves IsChecked and IsEnabled alone; the overloads that
    ''' take a control also refresh its item view afterwards.
    ''' </summary>
    Public Sub deSelectAll() Implements NAV4_DBAcc.IdispList.deSelectAll
        For X As Integer = 0 To Count() - 1
            Me(X).IsSelected = False
        Next
    End Sub

    Public Sub deSelectAll(cbo As Controls.ComboBox) Implements NAV4_DBAcc.IdispList.deSelectAll
        For X As Integer = 0 To Count() - 1
            Me(X).IsSelected = False
        Next

        cbo.Items.Refresh()
    End Sub

    Public Sub deSelectAll(lv As Controls.ListView) Implements NAV4_DBAcc.IdispList.deSelectAll
        For X As Integer = 0 To Count() - 1
            Me(X).IsSelected = False
        Next

        lv.Items.Refresh()
    End Sub

    ''' <summary>
    ''' Returns -1 when nothing is selected, so callers must test the result before indexing with
    ''' it.
    ''' </summary>
    Public Function FirstSelectedIndex() As Integer Implements NAV4_DBAcc.IdispList.FirstSelectedIndex
        For X As Integer = 0 To Count() - 1
            If Me(X).IsSelected Then Return X
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Trims the search text but not the row text, then compares ignoring case. So " abc " finds a
    ''' row whose Text is "ABC" but not one whose Text is "ABC ". Returns the first match or -1.
    ''' </summary>
    Public Function Get_Index(txt As String) As Integer Implements NAV4_DBAcc.IdispList.Get_Index
        txt = txt.Trim
        For X As Integer = 0 To Count() - 1
            If String.Compare(txt, Me(X).Text, True) = 0 Then
                Return X
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Stable partition: nextCheckedIndex marks where the next checked row belongs, and each
    ''' checked row found further down is lifted out and reinserted there. Checked rows keep their
    ''' order at the top and unchecked rows keep theirs below. For A, b, C, d with A and C checked,
    ''' A stays at 0 and C moves from 2 to 1, giving A, C, b, d. Remove-then-insert leaves the count
    ''' unchanged, so the fixed loop bound stays valid. Going through Me raises CollectionChanged
    ''' for every move.
    ''' </summary>
    Public Sub PutChecks2Top() Implements NAV4_DBAcc.IdispList.PutChecks2Top
        Dim nextCheckedIndex As Integer = 0
        For X As Integer = 0 To Count() - 1
            If Me(X).IsChecked Then
                If X > nextCheckedIndex Then
                    Dim bndRec As dispIHP = Me(X)
                    Me.RemoveAt(X)
                    Me.Insert(nextCheckedIndex, bndRec)
                End If
                nextCheckedIndex += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Out-of-range indexes are ignored. After the change the list is regrouped, so the row may no
    ''' longer sit at indx.
    ''' </summary>
    Public Sub SetChecked(indx As Integer, bool As Boolean) Implements NAV4_DBAcc.IdispList.SetChecked
        If indx >= 0 AndAlso indx < Count() Then
            Me(indx).IsChecked = bool
            SortByChecked()
        End If
    End Sub

    Public Sub SetSelected(indx As Integer, bool As Boolean) Implements NAV4_DBAcc.IdispList.SetSelected
        If indx >= 0 AndAlso indx < Count() Then
            Me(indx).IsSelected = bool
            SortBySelected()
        End If
    End Sub

    ''' <summary>
    ''' Same stable partition as PutChecks2Top, but done on the wrapped Items list. Changes made
    ''' there bypass ObservableCollection and raise no CollectionChanged, so a bound control shows
    ''' the new order only after it refreshes.
    ''' </summary>
    Public Sub SortByChecked() Implements NAV4_DBAcc.IdispList.SortByChecked
        Dim nextCheckedIndex As Integer = 0
        For x As Integer = 0 To Items.Count - 1
            If Items(x).IsChecked Then
                If nextCheckedIndex < x Then
                    Dim bndRec As dispIHP = Items(x)
                    Items.RemoveAt(x)
                    Items.Insert(nextCheckedIndex, bndRec)
                End If
                nextCheckedIndex += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sorts by the named field, or reverses the current order when the same field is asked for
    ''' again and noReverse is False. The Static locals belong to each collection instance and hold
    ''' the last field and a direction flag. The Finally block records fldName as the last field on
    ''' every exit except an unknown field.
    ''' </summary>
    Public Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements NAV4_DBAcc.IdispList.SortByField
        Static lastSortField As String = ""
        Static lastSortWasDesc As Boolean = False

        Dim cnt As Integer
        Try
            cnt = Items.Count - 1
            ' cnt is the last index; with fewer than two rows there is nothing to sort.
            If cnt < 1 Then Exit Sub

            ' Put_Checks2Top is a pseudo-field. After checked rows move up, the last field is
            ' stored with "*" appended. The next request for that field then no longer counts as a
            ' plain repeat: it gets a full sort, followed by a reversal chosen by the direction
            ' flag.
            If fldName = "Put_Checks2Top" Then
                PutChecks2Top()
                fldName = lastSortField & "*" : Exit Sub
            End If

            Dim isReverseReq As Boolean = False
            ' A blank field means sort by IsChecked. Setting lastSortField to "XXX" keeps the
            ' blank request from counting as a repeat, so it always does a fresh sort.
            If fldName.Trim.Length = 0 Then fldName = "IsChecked" : lastSortField = "XXX"
            If fldName = lastSortField AndAlso Not noReverse Then
Reverse_Sort:
                'reverse order of pre-sorted array
                For x As Integer = cnt To 1 Step -1
                    Dim bndRec As dispIHP = Items(cnt)
                    Items.RemoveAt(cnt)
                    Items.Insert(cnt - x, bndRec)
                Next

                lastSortWasDesc = Not lastSortWasDesc : Exit Sub
            End If

            ' True when the previous call was Put_Checks2Top after sorting this same field. The
            ' fresh sort below is then reversed if the flag is True, so the field toggles
            ' direction as a plain repeat would, after first undoing the disturbance left by
            ' moving checked rows.
            If fldName = lastSortField.Replace("*", "") Then isReverseReq = True

            Dim aryFld(cnt) As String               'hold the extract data for this sort
            Dim aryIndx(cnt) As Integer             'save the array index for reconstructing the array

            'extract the field to sort array
            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For x As Integer = 0 To cnt
                        aryFld(x) = SharedFns.fmtBool4Sort(Me(x).IsChecked)
                    Next
                Case "ISENABLED"
                    For x As Integer = 0 To cnt
                        aryFld(x) = SharedFns.fmtBool4Sort(Me(x).IsEnabled)
                    Next
                Case "ISSELECTED"
                    For x As Integer = 0 To cnt
                        aryFld(x) = SharedFns.fmtBool4Sort(Me(x).IsSelected)
                    Next
                Case "TEXT"
                    For x As Integer = 0 To cnt
                        aryFld(x) = Me(x).Text
                    Next
                Case "STUDENT_KEY"
                    For x As Integer = 0 To cnt
                        aryFld(x) = Me(x).Student_Key.ToString("000000000")
                    Next
                Case "IHP_NO"
                    For x As Integer = 0 To cnt
                        aryFld(x) = Me(x).IHP_No.ToString("0000")
                    Next
                Case "SEQ_NO"
                    For x As Integer = 0 To cnt
                        aryFld(x) = Me(x).Seq_No.ToString("00000")
                    Next
                Case "IHP_NAME"
                    For x As Integer = 0 To cnt
                        aryFld(x) = Me(x).IHP_Name
                    Next
                ' An unknown field beeps and leaves both the order and the remembered field
                ' unchanged, because Finally skips the "Oopsy" marker.
                Case Else
                    SharedFns.SoundBeep()
                    fldName = "Oopsy" : Exit Sub
            End Select
            ' The rebuild below reads aryIndx(y) as the original position of the row that belongs
            ' at y.
            SharedFns.Sort_strs(aryFld, aryIndx)

            ' Rows are copied out before Clear because the copy loop reads Me by the old
            ' positions. Re-adding through Add raises a reset and then one add notification per
            ' row.
            Dim lst As New dispIHPs
            For y As Integer = 0 To cnt
                lst.Add(Me(aryIndx(y)))
            Next

            Clear()
            For y As Integer = 0 To cnt
                Add(lst(y))
            Next

            If isReverseReq AndAlso Not noReverse Then
                If lastSortWasDesc Then GoTo Reverse_Sort
            End If
            ' A fresh sort sets the flag True, so the next repeat of the field reverses the order
            ' and sets it False.
            lastSortWasDesc = True
            Exit Sub

        Catch ex As Exception
            Exit Sub

        Finally
            If fldName <> "Oopsy" Then
                lastSortField = fldName
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same stable partition as SortByChecked, keyed on IsSelected and likewise done on Items
    ''' without change notifications.
    ''' </summary>
    Public Sub SortBySelected() Implements NAV4_DBAcc.IdispList.SortBySelected
        Dim nextSelected As Integer = 0
        For x As Integer = 0 To Items.Count - 1
            If Items(x).IsSelected Then
                If nextSelected < x Then
                    Dim bndRec As dispIHP = Items(x)
                    Items.RemoveAt(x)
                    Items.Insert(nextSelected, bndRec)
                End If
                nextSelected += 1
            End If
        Next
    End Sub

End Class
