' Wraps one student's medication doses in a bindable, observable list that WPF combo boxes and
' list views can show, select, check and reorder. The constructor copies matching doses in time
' order, and the rest of the class carries out list-interface operations over the items'
' IsChecked, IsSelected and IsEnabled flags. SortByField keeps the last field and a direction flag
' between calls, so repeating a field reverses the order. Option Compare Text makes every "=" and
' "<>" string test below case-insensitive, which is why "Text" and "TEXT" name the same sort
' field.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows.Controls

Public Class dispMedDoses
    Inherits ObservableCollection(Of dispMedDose)
    Implements NAV4_DBAcc.IdispList

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Adds one row per dose of every medicine whose Med_Key and Med_No both match, so duplicate
    ''' matches add all their doses. TimeSort reorders the student's own dose list in place before
    ''' copying.
    ''' </summary>
    Public Sub New(ByRef stud As NAV4_DBAcc.Student, mKey As Int16, mNo As Integer)
        For m As Integer = 0 To stud.Medz.Count - 1
            If stud.Medz(m).Med_Key = mKey AndAlso stud.Medz(m).Med_No = mNo Then
                stud.Medz(m).Doses.TimeSort()
                For d = 0 To stud.Medz(m).Doses.Count - 1
                    Dim dispD As New dispMedDose(stud.Medz(m).Doses(d), stud.Medz(m).Strength)
                    Me.Add(dispD)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first row whose Med_Key matches and whose Med_No or Dose_No equals mNo, or -1
    ''' when none does.
    ''' </summary>
    Public Function FindIndex(mKey As Short, mNo As Integer) As Integer
        For i As Integer = 0 To Count() - 1
            If Me(i).Med_Key = mKey AndAlso (Me(i).Med_No = mNo OrElse Me(i).Dose_No = mNo) Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Same match as above, but the row must also carry the given Seq_No.
    ''' </summary>
    Public Function FindIndex(mKey As Short, mNo As Integer, seqNo As Short) As Integer
        For i As Integer = 0 To Count() - 1
            If Me(i).Med_Key = mKey AndAlso (Me(i).Med_No = mNo OrElse Me(i).Dose_No = mNo) Then
                If Me(i).Seq_No = seqNo Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Reads as True when no row is disabled, including when the list is empty. Setting it updates
    ''' every row, then refreshes the combo box items so the new flags are redrawn.
    ''' </summary>
    Public Property AllEnabled(cbo As ComboBox) As Boolean
        Get
            Dim retBool As Boolean = True
            For i = 0 To Count() - 1
                If Me(i).IsEnabled = False Then retBool = False : Exit For
            Next
            Return retBool
        End Get
        Set(value As Boolean)
            For i = 0 To Count() - 1
                Me(i).IsEnabled = value
            Next
            cbo.Items.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Same as the ComboBox overload, refreshing the list view instead.
    ''' </summary>
    Public Property AllEnabled(lv As ListView) As Boolean
        Get
            Dim retBool As Boolean = True
            For i = 0 To Count() - 1
                If Me(i).IsEnabled = False Then retBool = False : Exit For
            Next
            Return retBool
        End Get
        Set(value As Boolean)
            For i = 0 To Count() - 1
                Me(i).IsEnabled = value
            Next
            lv.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Satisfies the interface member by passing through to the base collection's count.
    ''' </summary>
    Public Function Count() As Integer Implements NAV4_DBAcc.IdispList.Count
        Return MyBase.Count
    End Function
    Public Function CountSelected() As Integer Implements NAV4_DBAcc.IdispList.CountSelected

        Dim cnt As Integer = 0
        For i = 0 To Me.Count() - 1
            If Me(i).IsSelected Then cnt += 1
        Next
        Return cnt
    End Function
    Public Sub deSelectAll() Implements NAV4_DBAcc.IdispList.deSelectAll
        For i = 0 To Me.Count() - 1
            Me(i).IsSelected = False
        Next
    End Sub
    Public Sub deSelectAll(cbo As ComboBox) Implements NAV4_DBAcc.IdispList.deSelectAll
        For i = 0 To Me.Count() - 1
            Me(i).IsSelected = False
        Next
        cbo.Items.Refresh()
    End Sub
    Public Sub deSelectAll(lv As ListView) Implements NAV4_DBAcc.IdispList.deSelectAll
        For i = 0 To Me.Count() - 1
            Me(i).IsSelected = False
        Next
        lv.Items.Refresh()
    End Sub
    Public Function FirstSelectedIndex() As Integer Implements NAV4_DBAcc.IdispList.FirstSelectedIndex
        For i = 0 To Me.Count() - 1
            If Me(i).IsSelected Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Trims only the search text, not the row text, and compares without regard to case. Returns
    ''' the first match or -1.
    ''' </summary>
    Public Function Get_Index(txt As String) As Integer Implements NAV4_DBAcc.IdispList.Get_Index
        txt = txt.Trim()

        For i = 0 To Me.Count() - 1
            If String.Compare(txt, Me(i).Text, True) = 0 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Moves checked rows to the front and keeps their relative order. For example, [A, B*, C, D*]
    ''' becomes [B, D, A, C]. Because each row is taken from frIndx and inserted at or before that
    ''' position, the rows not yet visited keep their indexes, so none is skipped.
    ''' </summary>
    Public Sub PutChecks2Top() Implements NAV4_DBAcc.IdispList.PutChecks2Top
        Dim toIndx As Integer = 0
        For frIndx = 0 To Me.Count() - 1
            If Me(frIndx).IsChecked Then
                If frIndx > toIndx Then
                    Dim dr As dispMedDose = Me(frIndx)
                    Me.RemoveAt(frIndx)
                    Me.Insert(toIndx, dr)
                End If
                toIndx += 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Out-of-range indexes are ignored without an error. After the re-sort, indx may point at a
    ''' different row.
    ''' </summary>
    Public Sub SetChecked(indx As Integer, bool As Boolean) Implements NAV4_DBAcc.IdispList.SetChecked
        If indx >= 0 AndAlso indx < Me.Count Then
            Me(indx).IsChecked = bool
            SortByChecked()
        End If
    End Sub
    Public Sub SetSelected(indx As Integer, bool As Boolean) Implements NAV4_DBAcc.IdispList.SetSelected
        If indx >= 0 AndAlso indx < Me.Count Then
            Me(indx).IsSelected = bool
            SortBySelected()
        End If
    End Sub

    ''' <summary>
    ''' Does the same stable checked-first partition as PutChecks2Top, but it works on Items, the
    ''' inner list. That list raises no CollectionChanged events, so bound controls show the new
    ''' order only after they are refreshed.
    ''' </summary>
    Public Sub SortByChecked() Implements NAV4_DBAcc.IdispList.SortByChecked
        Dim firstInx As Integer = 0
        For m = 0 To Me.Items.Count - 1
            If Me.Items(m).IsChecked = True Then
                If firstInx < m Then
                    Dim mdg As dispMedDose = Me.Items(m)
                    Me.Items.RemoveAt(m)
                    Me.Items.Insert(firstInx, mdg)
                End If
                firstInx += 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' The Static locals keep their values per list instance between calls. lastFldname holds the
    ''' last field sorted, and doRev flips on each in-place reversal.
    ''' </summary>
    Public Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements NAV4_DBAcc.IdispList.SortByField
        Static lastFldname As String = ""
        Static doRev As Boolean = False

        Dim mnmx As Integer
        Dim reverseIt As Boolean = False

        Try
            mnmx = Me.Items.Count - 1
            ' With fewer than two rows there is nothing to sort. The Finally block still records
            ' fldName.
            If mnmx < 1 Then Return

            If fldName = "Put_Checks2Top" Then
                PutChecks2Top()
                ' Storing "Field*" stops the next call for the same field from taking the
                ' reverse-only path. DO_NORMAL then strips the star and sets reverseIt.
                fldName = lastFldname & "*"
                Exit Try
            End If

            ' A blank name sorts by IsChecked. Setting lastFldname to a value no real field has
            ' forces a full sort rather than a reversal.
            If fldName.Trim.Length = 0 Then fldName = "IsChecked" : lastFldname = "XXX"
            ' Asking again for the field just sorted only reverses the current order, unless
            ' noReverse is set.
            If fldName = lastFldname AndAlso noReverse = False Then GoTo REVERSE_IT
            GoTo DO_NORMAL

REVERSE_IT:
            ' Each pass moves the last row to position mnmx - i. For [A, B, C], the first pass
            ' gives [C, A, B] and the second gives [C, B, A].
            For i = mnmx To 1 Step -1
                Dim disp As dispMedDose = Me.Items(mnmx)
                Me.Items.RemoveAt(mnmx)
                Me.Items.Insert(mnmx - i, disp)
            Next
            doRev = Not doRev
            Exit Try

DO_NORMAL:
            If fldName = lastFldname.Replace("*", "") Then reverseIt = True
            ' Every row is keyed by a string. Numbers are zero-padded so that text order matches
            ' numeric order, for example Med_No 7 becomes "007", which sorts before "012".
            Dim arrIn(mnmx) As String
            Dim indxs(mnmx) As Integer

            Select Case fldName.ToUpper
                Case "ISCHECKED"
                    For m = 0 To mnmx
                        arrIn(m) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me(m).IsChecked)
                    Next
                Case "ISENABLED"
                    For m = 0 To mnmx
                        arrIn(m) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me(m).IsEnabled)
                    Next
                Case "ISSELECTED"
                    For m = 0 To mnmx
                        arrIn(m) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me(m).IsSelected)
                    Next

                Case "TEXT"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Text
                    Next
                Case "STUDENT_KEY"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Student_Key.ToString("000000000")
                    Next
                Case "MED_KEY"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Med_Key.ToString("0000")
                    Next
                Case "MED_NO"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Med_No.ToString("000")
                    Next
                Case "DOSE_NO"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Dose_No.ToString("000")
                    Next
                Case "DOSETIME_NO"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).DoseTime_No.ToString("000")
                    Next
                Case "SEQ_NO"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Seq_No.ToString("000")
                    Next

                Case "MEDCODE"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).MedCode
                    Next
                Case "MEDTYPE"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).MedType.ToString("0")
                    Next
                Case "STRENGTH"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Strength
                    Next
                Case "DOSEAMT"
                    For m = 0 To mnmx
                        ' Unparsable amounts become 0. An amount of 2.5 gives the key "0002.500".
                        arrIn(m) = NAV4_DBAcc.SharedFns.ParseDbl(Me(m).DoseAmt, 0).ToString("0000.000")
                    Next
                Case "DOSETEXT"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).DoseText
                    Next
                Case "FREQUENCY"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Frequency
                    Next
                Case "ROUTE"
                    For m = 0 To mnmx
                        arrIn(m) = Me(m).Route
                    Next
                Case "STARTDATE"
                    For m = 0 To mnmx
                        arrIn(m) = NAV4_DBAcc.SharedFns.fmtDate4Sort(Me(m).StartDate)
                    Next
                Case "ENDDATE"
                    For m = 0 To mnmx
                        arrIn(m) = NAV4_DBAcc.SharedFns.fmtDate4Sort(Me(m).EndDate)
                    Next
                Case "ADMINTIME"
                    For m = 0 To mnmx
                        arrIn(m) = NAV4_DBAcc.SharedFns.FmtTime(Me(m).AdminTime).ToString("0000")
                    Next

                ' An unknown field beeps and leaves the order unchanged. "Oopsy" stops the Finally
                ' block from overwriting lastFldname.
                Case Else
                    NAV4_DBAcc.SharedFns.SoundBeep()
                    fldName = "Oopsy"
                    Return
            End Select

            ' The rebuild below reads indxs as the original row positions listed in sorted order.
            NAV4_DBAcc.SharedFns.Sort_strs(arrIn, indxs)

            ' The rows are copied out first because Clear removes them from this list before they
            ' are added back.
            Dim medz As New dispMedDoses()
            For m = 0 To mnmx
                medz.Add(Me(indxs(m)))
            Next
            Me.Clear()
            For m = 0 To mnmx
                Me.Add(medz(m))
            Next

            ' Only on the path after Put_Checks2Top: if doRev is True, the fresh sort is reversed,
            ' which also flips doRev. Otherwise doRev is set to True.
            If reverseIt AndAlso noReverse = False AndAlso doRev Then GoTo REVERSE_IT
            doRev = True

        Catch ex As Exception
        Finally
            ' Exceptions are swallowed, but the field is still recorded unless it was unknown.
            If fldName <> "Oopsy" Then lastFldname = fldName
        End Try


    End Sub
    ''' <summary>
    ''' Does the same stable partition as SortByChecked, using IsSelected, on the inner list without
    ''' raising change events.
    ''' </summary>
    Public Sub SortBySelected() Implements NAV4_DBAcc.IdispList.SortBySelected
        Dim firstInx As Integer = 0
        For m = 0 To Me.Items.Count - 1
            If Me.Items(m).IsSelected = True Then
                If firstInx < m Then
                    Dim mdg As dispMedDose = Me.Items(m)
                    Me.Items.RemoveAt(m)
                    Me.Items.Insert(firstInx, mdg)
                End If
                firstInx += 1
            End If
        Next
    End Sub

End Class
