Option Compare Text

Imports System.Collections.ObjectModel
Imports NAV4_DBAcc
Imports DorvaLor

Public Class dispMedTracks
    Inherits ObservableCollection(Of dispMedTrack)
    Implements IdispList     'not using EntityList() on purpose

    Public Sub New()
        'nothing to do here!
    End Sub

    Public Sub New(ByRef stud As Student, mKey As Short, mNo As Integer)
        For s = 0 To stud.Medz.Count - 1
            If stud.Medz(s).Med_Key = mKey Then
                If stud.Medz(s).Med_No = mNo Then
                    ' DateSort() runs on the student's own tracking list before its rows are
                    ' copied. Every med matching both key and number adds its rows.
                    stud.Medz(s).Tracking.DateSort()
                    For t = 0 To stud.Medz(s).Tracking.Count - 1
                        MyBase.Add(New dispMedTrack(stud.Medz(s).Tracking(t)))
                    Next
                End If
            End If
        Next
    End Sub

    Public Sub AccumMedCounts(ByRef medRec As MedGeneral)
        Dim thisCumulative As Double = 0.0

        'NOTE: for passing into SharedFns.ParseDbl(...)
        Dim vAmt As Double
        ' Rows are summed in the list's current order, so the totals follow the dates only while
        ' the list keeps the order the constructor gave it.
        For r = 0 To Count() - 1
            Dim col = Me(r)

            If Not col.AmtReceived.Trim.Length = 0 Then
                vAmt = ParseDbl(col.AmtRemaining, 0)     'use amt remaining to capture non-"regular"s as well
                If vAmt < 0 Then        'might occur this way!
                    vAmt = 0
                End If
                ' The error brush on the expiration date marks a held entry, whose remaining
                ' amount is not counted.
                If col.Expiration_DateColor.Equals(brush_Error) Then           'if it has been held!
                    vAmt = 0
                End If

            Else
                vAmt = -ParseDbl(col.AmtWithdrawn, 0)       'note the negative sign!
                ' A withdrawal on the first row has nothing earlier to draw from, so it adds
                ' nothing.
                If r = 0 AndAlso vAmt < 0 Then           'ignore withdrawal on first line
                    vAmt = 0
                Else    'it is possible a refusal will _not_ have associated ORA/PIV record (or it gets deleted by DMS)
                    '    then the ORA/PIV's will be skipped after last dose...so look for it so it _does_ get counted. 
                    Dim lookFor = col.AssociatedSeqNo
                    If lookFor > -1 Then        'should always be but...
                        'NOTE: Med_Key and Med_No have to match (but they do) so return SeqNo is enuf.
                        For t = 0 To medRec.Tracking.Count - 1
                            ' A withdrawal counts when its associated tracking record has Status 2
                            ' or more, or when no record with that Seq_No is found. A matching
                            ' record below 2 makes it count as zero.
                            If medRec.Tracking(t).Seq_No = lookFor Then
                                If medRec.Tracking(t).Status >= 2 Then        'might occur this way!
                                    Exit For    'this is what we really want...
                                Else
                                    vAmt = 0
                                    Exit For    'this is what we really want...
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            ' Only the displayed value is clamped, never the running total. Received 10, withdrawn
            ' 3, withdrawn 12, received 4 shows 10, 7, 0, 0, because the total is -5 and then -1.
            thisCumulative += vAmt
            If thisCumulative < 0 Then
                col.Cumulative = "0"
            Else
                col.Cumulative = Share_Rpts.FmtNumber(thisCumulative, True)
            End If
            col = Nothing
        Next r
    End Sub

#Region "IdispList members"
    ''' <summary>
    ''' Shadows hides the inherited Count property with a function so IdispList.Count can be
    ''' implemented.
    ''' </summary>
    Public Shadows Function Count() As Integer Implements IdispList.Count
        Return MyBase.Count
    End Function

    Public Function FindIndex(mKey As Short, mNo As Integer) As Integer
        For c = 0 To Count() - 1
            If Me(c).Med_Key = mKey Then
                If Me(c).Med_No = mNo Then
                    Return c
                End If
            End If
        Next
        Return -1    '???
    End Function

    Public Function CountSelected() As Integer Implements IdispList.CountSelected
        Dim cnt As Integer = 0
        For r = 0 To Me.Count - 1
            If Me(r).IsSelected Then
                cnt += 1
            End If
        Next
        Return cnt
    End Function

    Public Sub deSelectAll() Implements IdispList.deSelectAll
        For r = 0 To Me.Count - 1
            Me(r).IsSelected = False
        Next
    End Sub

    Public Sub deSelectAll(ByVal cbo As System.Windows.Controls.ComboBox) Implements IdispList.deSelectAll
        For r = 0 To Me.Count - 1
            Me(r).IsSelected = False
        Next
        cbo.Items.Refresh()
    End Sub

    Public Sub deSelectAll(ByVal lv As System.Windows.Controls.ListView) Implements IdispList.deSelectAll
        For r = 0 To Me.Count - 1
            Me(r).IsSelected = False
        Next
        lv.Items.Refresh()
    End Sub

    Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
        For r = 0 To Count() - 1
            If Me(r).IsSelected Then
                Return r
            End If
        Next
        Return -1   'not found
    End Function

    Public Function Get_Index(ByVal txt As String) As Integer Implements IdispList.Get_Index
        txt = txt.Trim
        For r = 0 To Count() - 1
            ' The comparison ignores case and uses the trimmed text. The first match wins.
            If String.Compare(txt, Me(r).Text, StringComparison.CurrentCultureIgnoreCase) = 0 Then
                Return r
            End If
        Next
        Return -1               'also if nothing is selected!
    End Function

    Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
        'move 'true's to top of .Items collection
        Dim nxt As Integer = 0
        ' Checked rows move to the front in their existing order, so [a,B,c,D] with B and D
        ' checked becomes [B,D,a,c]. Removing at c and inserting before it leaves the later
        ' indexes unchanged.
        For c = 0 To Count() - 1
            If Me(c).IsChecked Then
                If c > nxt Then
                    Dim x = Me(c)   'NOTE that this keeps it's .Text
                    Me.RemoveAt(c)
                    MyBase.Insert(nxt, x)
                End If
                nxt += 1
            End If
        Next
    End Sub

    Public Sub SetChecked(ByVal indx As Integer, bool As Boolean) Implements IdispList.SetChecked
        If indx >= 0 Then
            If indx < Count() Then
                Me(indx).IsChecked = bool
                SortByChecked()
            End If
        End If
    End Sub

    Public Sub SetSelected(ByVal indx As Integer, bool As Boolean) Implements IdispList.SetSelected
        If indx >= 0 Then
            If indx < Count() Then
                Me(indx).IsSelected = bool
                SortBySelected()
            End If
        End If
    End Sub

    Public Sub SortByChecked() Implements IdispList.SortByChecked
        'move 'true's to top of .Items collection
        Dim nxt As Integer = 0
        ' Changing Items, the inner list, moves rows without raising CollectionChanged, so a bound
        ' view shows the new order only after a refresh.
        For c = 0 To Me.Items.Count - 1
            If Me.Items(c).IsChecked Then
                If c > nxt Then
                    Dim x = Me.Items(c)   'NOTE that this keeps it's .Text
                    Me.Items.RemoveAt(c)
                    Me.Items.Insert(nxt, x)
                End If
                nxt += 1
            End If
        Next
    End Sub

    Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements IdispList.SortByField
        ' Static locals in an instance method persist per list between calls. lasFld holds the
        ' last sort field (with a trailing "*" after Put_Checks2Top), and revFlg feeds the
        ' sameCheck path below.
        Static lasFld As String = ""
        Static revFlg As Boolean = False

        Dim indx As Integer
        Dim sameCheck As Boolean = False

        Try
            indx = Me.Items.Count - 1
            ' Fewer than two rows need no sort, but Finally still records fldName as the last
            ' field.
            If indx < 1 Then
                Exit Try
            End If

            If fldName = "Put_Checks2Top" Then      'special logic for "Activity Log"
                PutChecks2Top()
                ' The "*" makes the next sort on the same field take the sameCheck branch instead
                ' of simply reversing.
                fldName = lasFld & "*"
                Exit Try
            End If

            If fldName.Trim.Length = 0 Then         'passed new uninitialized ObservableCollection
                fldName = "IsChecked"               'default for initial sort
                lasFld = "XXX"
            End If
            ' Under Option Compare Text these = comparisons ignore case, so "med_key" and
            ' "MED_KEY" count as the same field.
            If fldName = lasFld Then
                If noReverse Then           'sorting to same sort but date-reversed via .DateSort() (before .LoadListView())
                    'do nothing (keep current sequence)
                Else
rev_seq:
                    ' Reverses the list in place by moving the last item to position 0, then 1,
                    ' then 2, and so on. For [a,b,c,d] the steps give [d,a,b,c], then [d,c,a,b],
                    ' then [d,c,b,a].
                    For t = indx To 1 Step -1       'NOTE: ALSO handles "singleton" lists!
                        'NOTE: Insert() works like VB6 Collection: the insertion point is the number _before_ the new item's insert, so use "-1"!
                        Dim x = Me.Items(indx)
                        Me.Items.RemoveAt(indx)
                        Me.Items.Insert(indx - t, x)
                    Next t
                    revFlg = Not revFlg
                    Exit Try
                End If
            ElseIf fldName = lasFld.Replace("*", "") Then
                sameCheck = True                   'same sort but added to list (add-new, skipping .DateSort() (before .LoadListView())
            End If

            'CAREFUL here...need VB(6) code to work as before (probably based on the old ListView control???)

            Dim intIndexes(indx) As Integer                 'zero-based!
            Dim strItems(indx) As String

            ' Keys are fixed-width strings so one string sort orders numbers and dates. Med_Key 7
            ' becomes "0007" and sorts before 12 as "0012", and 2.5 becomes "0002.500".
            Select Case fldName.ToUpper       'NOTE all secondary sort keys come first!
                Case "ISCHECKED"
                    For t = 0 To indx
                        strItems(t) = fmtBool4Sort(Me(t).IsChecked)
                    Next

                Case "ISENABLED"
                    For t = 0 To indx
                        strItems(t) = fmtBool4Sort(Me(t).IsEnabled)
                    Next

                Case "ISSELECTED"
                    For t = 0 To indx
                        strItems(t) = fmtBool4Sort(Me(t).IsSelected)
                    Next

                Case "TEXT"
                    For t = 0 To indx
                        strItems(t) = Me(t).Text
                    Next

                Case "STUDENT_KEY"
                    For t = 0 To indx
                        strItems(t) = Me(t).Student_Key.ToString("000000000")
                    Next

                Case "MED_KEY"
                    For t = 0 To indx
                        strItems(t) = Me(t).Med_Key.ToString("0000")
                    Next

                Case "MED_NO"
                    For t = 0 To indx
                        strItems(t) = Me(t).Med_No.ToString("000")
                    Next

                Case "SEQ_NO"
                    For t = 0 To indx
                        strItems(t) = Me(t).Seq_No.ToString("000")
                    Next

                Case "BROUGHT_DATE"
                    For t = 0 To indx
                        strItems(t) = fmtDate4Sort(Me(t).Brought_Date)
                    Next

                Case "STATUS"
                    For t = 0 To indx
                        strItems(t) = Me(t).Status.ToString("00")
                    Next

                Case "EXPIRATION_DATE"
                    For t = 0 To indx
                        strItems(t) = fmtDate4Sort(Me(t).Expiration_Date)
                    Next

                Case "AMTRECEIVED"
                    For t = 0 To indx
                        strItems(t) = ParseDbl(Me(t).AmtReceived, 0).ToString("0000.000")
                    Next

                Case "AMTREMAINING"
                    For t = 0 To indx
                        strItems(t) = ParseDbl(Me(t).AmtRemaining, 0).ToString("0000.000")
                    Next

                Case "AMTWITHDRAWN"
                    For t = 0 To indx
                        strItems(t) = ParseDbl(Me(t).AmtWithdrawn, 0).ToString("0000.000")
                    Next

                Case "CUMULATIVE"
                    For t = 0 To indx
                        strItems(t) = ParseDbl(Me(t).Cumulative, 0).ToString("0000.000")
                    Next

                Case "BROUGHT_BY"
                    For t = 0 To indx
                        strItems(t) = Me(t).Brought_By
                    Next

                Case "DISPOSITION"
                    For t = 0 To indx
                        strItems(t) = Me(t).Disposition
                    Next

                Case Else
                    SoundBeep()
                    ' "Oopsy" tells the Finally block to keep the previous lasFld instead of an
                    ' unknown field name.
                    fldName = "Oopsy"
                    Exit Try
            End Select
            Sort_strs(strItems, intIndexes)

            'finally now actually sort the ObservableCollection(Of dispMedTrack)...
            Dim tmpList As New dispMedTracks
            For t = 0 To indx
                tmpList.Add(Me(intIndexes(t)))
            Next t
            Me.Clear()
            For t = 0 To indx
                MyBase.Add(tmpList(t))
            Next t
            ' When the field only matched a starred lasFld and revFlg is set, the fresh sort is
            ' also run through the reversal, which flips revFlg and exits.
            If sameCheck Then
                If Not noReverse Then
                    If revFlg Then      'NOTE: if "new add", we undo the "reverse seq" processing
                        GoTo rev_seq    'to keep the list sequence (which is the same, tho not identical)
                    End If
                End If
            End If
            revFlg = True
        Catch ex As Exception
            'do nothing...
        Finally
            If Not fldName = "Oopsy" Then
                lasFld = fldName                'for next call
            End If
        End Try
    End Sub

    Public Sub SortBySelected() Implements IdispList.SortBySelected
        'move 'true's to top of .Items collection
        Dim nxt As Integer = 0
        For c = 0 To Me.Items.Count - 1
            If Me.Items(c).IsSelected Then
                If c > nxt Then
                    Dim x = Me.Items(c)   'NOTE that this keeps it's .Text
                    Me.Items.RemoveAt(c)
                    Me.Items.Insert(nxt, x)
                End If
                nxt += 1
            End If
        Next
    End Sub

    Public Property AllEnabled(cbo As System.Windows.Controls.ComboBox) As Boolean
        Get
            ' An empty list reports True.
            Dim rslt As Boolean = True
            For x = 0 To Me.Count - 1
                If Not Me(x).IsEnabled Then
                    rslt = False
                    Exit For
                End If
            Next
            Return rslt
        End Get
        Set(bool As Boolean)
            For x = 0 To Me.Count - 1
                Me(x).IsEnabled = bool
            Next
            cbo.Items.Refresh()
        End Set
    End Property

    Public Property AllEnabled(lv As System.Windows.Controls.ListView) As Boolean
        Get
            Dim rslt As Boolean = True
            For x = 0 To Me.Count - 1
                If Not Me(x).IsEnabled Then
                    rslt = False
                    Exit For
                End If
            Next
            Return rslt
        End Get
        Set(bool As Boolean)
            For x = 0 To Me.Count - 1
                Me(x).IsEnabled = bool
            Next
            lv.Items.Refresh()
        End Set
    End Property
#End Region

End Class
