' Holds the display rows for one student's procedure entries and implements the IdispList
' operations that a combo box or list view uses. The constructor fills it by filtering the
' student's Procs on a procedure number and a sequence number. Selection, checking and enabling
' are flags on each row. The Set* methods change one flag and then regroup the flagged rows at the
' top. SortByField keeps per-instance state between calls, so asking for the same field again
' reverses the order. Option Compare Text makes every = and <> string test in this file
' case-insensitive, including the field-name checks in SortByField.
Option Compare Text
Imports System
Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports NAV4_DBAcc

Public Class dispProcDtls : Inherits ObservableCollection(Of dispProcDtl) : Implements NAV4_DBAcc.IdispList

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Keeps only the procedures whose Proc_No and Seq_No both match, in the student's list order,
    ''' and wraps each one in a new dispProcDtl. If nothing matches, the collection stays empty.
    ''' </summary>
    Public Sub New(ByRef stud As NAV4_DBAcc.Student, ByVal procNo As Int16, ByVal seqNo As Integer)
        MyBase.New()

        Dim i As Integer

        For i = 0 To (stud.Procs.Count - 1)
            If stud.Procs(i).Proc_No = procNo AndAlso stud.Procs(i).Seq_No = seqNo Then
                Me.Add(New dispProcDtl(stud.Procs(i)))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Get ignores cbo and returns True unless some row is disabled, so an empty list reads as
    ''' True. Set writes the value to every row and then refreshes cbo.Items so the combo box
    ''' re-reads the rows.
    ''' </summary>
    Public Property AllEnabled(ByVal cbo As ComboBox) As Boolean
        Get
            Dim i As Integer
            Dim allOn As Boolean = True
            For i = 0 To (Count() - 1)
                If Not Me.Item(i).IsEnabled Then
                    allOn = False
                    Exit For
                End If
            Next
            Return allOn
        End Get
        Set(ByVal value As Boolean)
            Dim i As Integer
            For i = 0 To (Count() - 1)
                Me.Item(i).IsEnabled = value
            Next
            cbo.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Works like the ComboBox overload, but refreshes the ListView's items after a set.
    ''' </summary>
    Public Property AllEnabled(ByVal lv As ListView) As Boolean
        Get
            Dim i As Integer
            Dim allOn As Boolean = True
            For i = 0 To (Count() - 1)
                If Not Me.Item(i).IsEnabled Then
                    allOn = False
                    Exit For
                End If
            Next
            Return allOn
        End Get
        Set(ByVal value As Boolean)
            Dim i As Integer
            For i = 0 To (Count() - 1)
                Me.Item(i).IsEnabled = value
            Next
            lv.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Exposes the base count as a method so that it can fulfil IdispList.Count.
    ''' </summary>
    Public Overloads Function Count() As Integer Implements NAV4_DBAcc.IdispList.Count
        Return MyBase.Count()
    End Function

    Public Function CountSelected() As Integer Implements NAV4_DBAcc.IdispList.CountSelected
        Dim i As Integer
        Dim cnt As Integer = 0
        For i = 0 To (Count() - 1)
            If Me.Item(i).IsSelected Then
                cnt += 1
            End If
        Next
        Return cnt
    End Function

    ''' <summary>
    ''' Clears IsSelected on every row without touching any control. The ComboBox and ListView
    ''' overloads below do the same and then refresh that control's items.
    ''' </summary>
    Public Sub deSelectAll() Implements NAV4_DBAcc.IdispList.deSelectAll
        Dim i As Integer
        For i = 0 To (Count() - 1)
            Me.Item(i).IsSelected = False
        Next
    End Sub

    Public Sub deSelectAll(ByVal cbo As ComboBox) Implements NAV4_DBAcc.IdispList.deSelectAll
        Dim i As Integer
        For i = 0 To (Count() - 1)
            Me.Item(i).IsSelected = False
        Next
        cbo.Items.Refresh()
    End Sub

    Public Sub deSelectAll(ByVal lv As ListView) Implements NAV4_DBAcc.IdispList.deSelectAll
        Dim i As Integer
        For i = 0 To (Count() - 1)
            Me.Item(i).IsSelected = False
        Next
        lv.Items.Refresh()
    End Sub
    ''' <summary>
    ''' Returns -1 when no row is selected, and also when the list is empty.
    ''' </summary>
    Public Function FirstSelectedIndex() As Integer Implements NAV4_DBAcc.IdispList.FirstSelectedIndex
        Dim i As Integer
        For i = 0 To (Count() - 1)
            If Me.Item(i).IsSelected Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns the first row that matches both numbers, or -1. The sorts and regroupings move rows,
    ''' so an index found before them is stale afterwards.
    ''' </summary>
    Public Function FindIndex(ByVal procNo As Int16, ByVal seqNo As Integer) As Integer
        Dim i As Integer

        For i = 0 To (Count() - 1)
            If Me.Item(i).Proc_No = procNo _
                    AndAlso Me.Item(i).Seq_No = seqNo Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' txt is trimmed, but each row's Text is not. So " abc " finds a row whose Text is "ABC",
    ''' while a row whose Text is "ABC " is not found.
    ''' </summary>
    Public Function Get_Index(ByVal txt As String) As Integer Implements NAV4_DBAcc.IdispList.Get_Index
        txt = txt.Trim()
        Dim i As Integer
        For i = 0 To (Count() - 1)
            If String.Compare(txt, Me.Item(i).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Builds keys like "yyyyMMdd|" plus the time padded to 8 characters, so "9:00" becomes "
    ''' 9:00" and sorts below "   10:00". A blank time is stored as "0:00", padded the same way.
    ''' </summary>
    Public Sub PresentationOrder()
        Dim upbound As Integer = (Count() - 1)
        ' With zero or one row there is nothing to order.
        If upbound <= 0 Then Exit Sub

        Dim i As Integer
        Dim sorts(upbound) As String
        Dim indxs(upbound) As Integer
        Dim dt As String

        For i = 0 To upbound
            If IsDate(Me.Item(i).FromDate) Then
                dt = CDate(Me.Item(i).FromDate).ToString("yyyyMMdd")
            Else
                ' Rows whose FromDate fails IsDate still get a key, and all of them share it.
                dt = "19000101"
            End If
            If Me.Item(i).Time_of_Day.Trim().Length = 0 Then
                sorts(i) = dt & "|" & "0:00".PadLeft(8, " ")
            Else
                sorts(i) = dt & "|" & Me.Item(i).Time_of_Day.PadLeft(8, " ")
            End If
        Next

        ' Sort_strs fills indxs with row indices in key order. The loop below reads indxs from the
        ' end, so the final order is the reverse of that key order.
        NAV4_DBAcc.SharedFns.Sort_strs(sorts, indxs)

        Dim nuList As New dispProcDtls()

        For i = upbound To 0 Step -1
            nuList.Add(Me.Item(indxs(i)))
        Next

        ' Writing back through the indexer replaces each slot in place. The count stays the same,
        ' and one replace notification is raised per slot.
        For i = 0 To upbound
            Me.Item(i) = nuList(i)
        Next

    End Sub

    ''' <summary>
    ''' Moves checked rows to the front and keeps the relative order of both the checked and the
    ''' unchecked groups. For example, flags F,T,F,T on rows a,b,c,d give b,d,a,c.
    ''' </summary>
    Public Sub PutChecks2Top() Implements NAV4_DBAcc.IdispList.PutChecks2Top
        Dim nxtDest As Integer = 0
        Dim i As Integer

        For i = 0 To (Count() - 1)
            If Me.Item(i).IsChecked Then
                If (i > nxtDest) Then
                    Dim sp As dispProcDtl = Me.Item(i)
                    ' The remove and insert shift only rows that have already been visited, so the
                    ' next unvisited row is still at i + 1.
                    Me.RemoveAt(i)
                    Me.Insert(nxtDest, sp)
                End If
                nxtDest += 1
            End If
        Next
    End Sub

    Public Sub SetChecked(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetChecked
        ' Indices outside 0 to Count-1 are ignored without an error. After the change, every
        ' checked row is regrouped at the top.
        If (indx < 0) OrElse (indx >= Me.Count) Then Exit Sub
        Me.Item(indx).IsChecked = bool
        Me.SortByChecked()
    End Sub
    Public Sub SetSelected(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetSelected
        If (indx < 0) OrElse (indx >= Me.Count) Then Exit Sub
        Me.Item(indx).IsSelected = bool
        Me.SortBySelected()
    End Sub

    ''' <summary>
    ''' Does the same stable regrouping as PutChecks2Top, but edits the inner Items list directly.
    ''' Because of that, the collection raises no CollectionChanged event for these moves.
    ''' </summary>
    Public Sub SortByChecked() Implements NAV4_DBAcc.IdispList.SortByChecked

        Dim nxtDest As Integer = 0
        Dim i As Integer

        For i = 0 To (Me.Items.Count - 1)
            If Me.Items(i).IsChecked Then
                If (i > nxtDest) Then
                    Dim sp As dispProcDtl = Me.Items(i)
                    Me.Items.RemoveAt(i)
                    Me.Items.Insert(nxtDest, sp)
                End If
                nxtDest += 1
            End If
        Next

    End Sub

    Public Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements NAV4_DBAcc.IdispList.SortByField
        ' Static locals in an instance method persist per collection across calls. lastSortedBy
        ' holds the last field applied, ending in * after a Put_Checks2Top request. descending
        ' flips on each reversal.
        Static lastSortedBy As String = ""
        Static descending As Boolean = False
        Dim i As Integer
        Dim upBnd As Integer
        Dim doReverse As Boolean = False

        Try
            upBnd = Me.Items.Count - 1
            ' With fewer than two rows the order is left alone, but the Finally block still
            ' records fldName.
            If upBnd < 1 Then Exit Sub

            If fldName = "Put_Checks2Top" Then
                PutChecks2Top()
                ' The trailing * makes the next request for the last field fail the exact match
                ' below. That request therefore does a full re-sort plus a possible reversal, not
                ' just a reversal.
                fldName = lastSortedBy & "*"
                Exit Sub
            End If

            If fldName.Trim.Length = 0 Then
                ' "XXX" keeps both comparisons below from matching, so a blank name always gives a
                ' fresh IsChecked sort with no reversal.
                fldName = "IsChecked"
                lastSortedBy = "XXX"
            End If

            ' Repeating the last field only flips the current order without re-sorting. With
            ' noReverse set, the repeat falls through and re-sorts instead.
            If fldName = lastSortedBy AndAlso Not noReverse Then
                GoTo justReversit
            End If

            If fldName = lastSortedBy.Replace("*", "") Then
                doReverse = True    'We are re-sorting by same criteria. So reverse the sort.
            End If

            Dim sorts(upBnd) As String
            Dim indxs(upBnd) As Integer

            ' Numeric keys are zero-padded so that string order follows number order. For example,
            ' Proc_No 7 becomes "007" and sorts before "012". This holds only for non-negative
            ' values within the pad width.
            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For i = 0 To upBnd
                        sorts(i) = SharedFns.fmtBool4Sort(Me.Items(i).IsChecked)
                    Next
                Case "ISENABLED"
                    For i = 0 To upBnd
                        sorts(i) = SharedFns.fmtBool4Sort(Me.Items(i).IsEnabled)
                    Next
                Case "ISSELECTED"
                    For i = 0 To upBnd
                        sorts(i) = SharedFns.fmtBool4Sort(Me.Items(i).IsSelected)
                    Next
                Case "TEXT"
                    For i = 0 To upBnd
                        sorts(i) = Me.Items(i).Text
                    Next
                Case "STUDENT_KEY"
                    For i = 0 To upBnd
                        sorts(i) = Me.Items(i).Student_Key.ToString("000000000")
                    Next
                Case "PROC_NO"
                    For i = 0 To upBnd
                        sorts(i) = Me.Items(i).Proc_No.ToString("000")
                    Next
                Case "SEQ_NO"
                    For i = 0 To upBnd
                        sorts(i) = Me.Items(i).Seq_No.ToString("000")
                    Next
                Case "PROCNAME"
                    For i = 0 To upBnd
                        sorts(i) = Me.Items(i).ProcName
                    Next
                Case "TIME_OF_DAY"
                    For i = 0 To upBnd
                        sorts(i) = SharedFns.FmtTime(Me.Items(i).Time_of_Day).ToString("0000")
                    Next
                Case "FROMDATE"
                    For i = 0 To upBnd
                        sorts(i) = (SharedFns.fmtDate4Sort(Me.Items(i).FromDate))
                    Next
                Case "TODATE"
                    For i = 0 To upBnd
                        sorts(i) = SharedFns.fmtDate4Sort(Me.Items(i).ToDate)
                    Next
                Case "FREQUENCY"
                    For i = 0 To upBnd
                        sorts(i) = Me.Items(i).Frequency
                    Next
                ' Unknown names beep and leave both the order and lastSortedBy unchanged.
                Case Else
                    SharedFns.SoundBeep()
                    fldName = "Oopsy"
                    Exit Sub
            End Select

            SharedFns.Sort_strs(sorts, indxs)
            Dim newList As New dispProcDtls()
            For i = 0 To upBnd
                newList.Add(Me.Items(indxs(i)))
            Next

            ' Clear and the refill raise a reset followed by one add notification per row.
            Me.Clear()

            For i = 0 To upBnd
                Me.Add(newList(i))
            Next

            ' Only the path after Put_Checks2Top reaches this test with doReverse set. Take a Text
            ' sort, with descending now True, then Put_Checks2Top, then Text again. The rows are
            ' sorted and then reversed, and descending becomes False.
            If doReverse AndAlso (Not noReverse) AndAlso (descending = True) Then GoTo justReversit
            descending = True
            Exit Sub

justReversit:
            ' Each pass pulls the last row forward into the next front slot. For A,B,C,D with
            ' upBnd 3 the steps are D,A,B,C, then D,C,A,B, then D,C,B,A. The moves go through
            ' Items, so no change notifications are raised.
            For i = upBnd To 1 Step -1
                Dim ad As dispProcDtl = Me.Items(upBnd)
                Me.Items.RemoveAt(upBnd)
                Me.Items.Insert(upBnd - i, ad)
            Next
            descending = Not descending

        Catch ex As Exception
            SharedFns.SoundBeep()
            fldName = "Oopsy"
        Finally
            ' Runs after every Exit Sub and after any caught exception, but records nothing for
            ' an unknown field or a caught exception.
            If fldName <> "Oopsy" Then lastSortedBy = fldName
        End Try
    End Sub

    ''' <summary>
    ''' Does the same stable regrouping as SortByChecked, applied to IsSelected. SetSelected calls
    ''' it after each change.
    ''' </summary>
    Public Sub SortBySelected() Implements NAV4_DBAcc.IdispList.SortBySelected

        Dim nxtDest As Integer = 0
        Dim i As Integer

        For i = 0 To (Me.Items.Count - 1)
            If Me.Items(i).IsSelected Then
                If (i > nxtDest) Then
                    Dim sp As dispProcDtl = Me.Items(i)
                    Me.Items.RemoveAt(i)
                    Me.Items.Insert(nxtDest, sp)
                End If
                nxtDest += 1
            End If
        Next

    End Sub


End Class
