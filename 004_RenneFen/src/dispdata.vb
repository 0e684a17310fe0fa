' Wraps data records in display objects for WPF lists. dispPrivs is an observable list of dispPriv
' rows built from a Visit_Reviews collection. It reads and sets each row's enabled, selected and
' checked flags, and it can reorder its rows by those flags or by a named field. dispProcDtl shows
' one Procedure as display strings, with brushes that mark blank or out-of-range entries, and
' raises PropertyChanged for the displayed values it changes. SortByField keeps per-instance
' static state between calls, so its result depends on the previous call. Option Compare Text
' makes the = and Select Case string tests here case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls
Imports NAV4_DBAcc

Public Class dispPrivs
    Inherits ObservableCollection(Of dispPriv)
    Implements NAV4_DBAcc.IdispList

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Makes one dispPriv per review and keeps the source order, so row ndx here matches review ndx
    ''' in Privs until a sort moves it.
    ''' </summary>
    Public Sub New(ByRef Privs As Visit_Reviews)
        For ndx As Integer = 0 To Privs.Count - 1
            Dim aPriv As New dispPriv(Privs(ndx))
            Me.Add(aPriv)
        Next ndx
    End Sub

    ''' <summary>
    ''' The getter returns True for an empty list and stops at the first disabled row. The setter
    ''' writes every row and then calls Items.Refresh on the given ComboBox. The ListView overload
    ''' below does the same for a ListView.
    ''' </summary>
    Property AllEnabled(cbo As ComboBox) As Boolean
        Get
            Dim retval As Boolean = True
            For ndx As Integer = 0 To Me.Count - 1
                If Not Me.Item(ndx).IsEnabled Then
                    retval = False
                    Exit For
                End If
            Next ndx
            Return retval
        End Get
        Set(value As Boolean)
            For ndx As Integer = 0 To Me.Count - 1
                Me.Item(ndx).IsEnabled = value
            Next ndx
            cbo.Items.Refresh()
        End Set
    End Property

    Property AllEnabled(lv As ListView) As Boolean
        Get
            Dim retval As Boolean = True
            For ndx As Integer = 0 To Me.Count - 1
                If Not Me.Item(ndx).IsEnabled Then
                    retval = False
                    Exit For
                End If
            Next ndx
            Return retval
        End Get
        Set(value As Boolean)
            For ndx As Integer = 0 To Me.Count - 1
                Me.Item(ndx).IsEnabled = value
            Next ndx
            lv.Items.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Returns the base collection's count so that the interface member can be called as a
    ''' function.
    ''' </summary>
    Public Function Count() As Integer Implements NAV4_DBAcc.IdispList.Count
        Return MyBase.Count
    End Function
    ''' <summary>
    ''' A linear count of rows whose IsSelected is True. It returns 0 for an empty list.
    ''' </summary>
    Public Function CountSelected() As Integer Implements NAV4_DBAcc.IdispList.CountSelected
        Dim retval As Integer = 0
        For ndx As Integer = 0 To Me.Count() - 1
            If Me.Item(ndx).IsSelected Then
                retval += 1
            End If
        Next ndx
        Return retval
    End Function
    Public Sub deSelectAll() Implements NAV4_DBAcc.IdispList.deSelectAll
        For ndx As Integer = 0 To Me.Count() - 1
            Me.Item(ndx).IsSelected = False
        Next ndx
    End Sub
    ''' <summary>
    ''' The ComboBox and ListView overloads clear every row's selection and then refresh that
    ''' control's items.
    ''' </summary>
    Public Sub deSelectAll(cbo As ComboBox) Implements NAV4_DBAcc.IdispList.deSelectAll
        For ndx As Integer = 0 To Me.Count() - 1
            Me.Item(ndx).IsSelected = False
        Next ndx
        cbo.Items.Refresh()
    End Sub
    Public Sub deSelectAll(lv As ListView) Implements NAV4_DBAcc.IdispList.deSelectAll
        For ndx As Integer = 0 To Me.Count() - 1
            Me.Item(ndx).IsSelected = False
        Next ndx
        lv.Items.Refresh()
    End Sub
    ''' <summary>
    ''' Returns -1 when no row is selected.
    ''' </summary>
    Public Function FirstSelectedIndex() As Integer Implements NAV4_DBAcc.IdispList.FirstSelectedIndex
        For ndx As Integer = 0 To Me.Count() - 1
            If Me.Item(ndx).IsSelected Then
                Return ndx
            End If
        Next ndx
        Return -1
    End Function
    ''' <summary>
    ''' Only the argument is trimmed, and the match ignores case. A row whose Text has surrounding
    ''' spaces will not match. The first match wins, and the result is -1 if there is none.
    ''' </summary>
    Public Function Get_Index(txt As String) As Integer Implements NAV4_DBAcc.IdispList.Get_Index
        txt = txt.Trim
        For ndx As Integer = 0 To Me.Count() - 1
            If String.Compare(txt, Me.Item(ndx).Text, True) = 0 Then
                Return ndx
            End If
        Next ndx
        Return -1
    End Function
    ''' <summary>
    ''' Moves checked rows to the front in a stable way. ndx is the next front slot. Each checked
    ''' row found later is removed and inserted there, which shifts only the rows between the two
    ''' positions, so rows the loop has not reached keep their indexes. Example: with [A, b, C] and
    ''' A and C checked, A stays put and ndx becomes 1, then C moves from 2 to 1, giving [A, C, b].
    ''' </summary>
    Public Sub PutChecks2Top() Implements NAV4_DBAcc.IdispList.PutChecks2Top
        Dim ndx, oldndx As Integer
        Dim aPriv As dispPriv

        ndx = 0
        For oldndx = 0 To Me.Count() - 1
            If Me.Item(oldndx).IsChecked Then
                If oldndx > ndx Then
                    aPriv = Me.Item(oldndx)
                    Me.RemoveAt(oldndx)
                    Me.Insert(ndx, aPriv)
                End If
                ndx += 1
            End If
        Next oldndx
    End Sub
    ''' <summary>
    ''' An index out of range is ignored. A valid change re-sorts at once, so the row may no longer
    ''' be at indx afterwards.
    ''' </summary>
    Public Sub SetChecked(indx As Integer, bool As Boolean) Implements NAV4_DBAcc.IdispList.SetChecked
        If indx >= 0 AndAlso indx < Me.Count() Then
            Me.Item(indx).IsChecked = bool

            Me.SortByChecked()
        End If
    End Sub

    Public Sub SetSelected(indx As Integer, bool As Boolean) Implements NAV4_DBAcc.IdispList.SetSelected
        If indx >= 0 AndAlso indx < Me.Count() Then
            Me.Item(indx).IsSelected = bool

            Me.SortBySelected()
        End If
    End Sub
    ''' <summary>
    ''' Same stable move as PutChecks2Top, but it works on the protected Items list directly.
    ''' Changes made there do not raise CollectionChanged, so bound controls need a refresh to show
    ''' the new order.
    ''' </summary>
    Public Sub SortByChecked() Implements NAV4_DBAcc.IdispList.SortByChecked
        Dim last, ndx As Integer
        Dim aPriv As dispPriv

        last = 0
        For ndx = 0 To Me.Items.Count - 1
            If Me.Items(ndx).IsChecked Then
                If last < ndx Then
                    aPriv = Me.Items(ndx)
                    Me.Items.RemoveAt(ndx)
                    Me.Items.Insert(last, aPriv)
                End If
                last += 1  'point to just beyond most recent checked item
            End If
        Next
    End Sub
    ''' <summary>
    ''' Either sorts the rows ascending by a named field or, when the same field is requested again,
    ''' reverses the current order. Unless noReverse is set, repeated calls on one field therefore
    ''' alternate direction.
    ''' </summary>
    Public Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements NAV4_DBAcc.IdispList.SortByField
        ' Static locals in an instance method persist per dispPrivs instance. prevSort holds the
        ' last field name, with a trailing * after a Put_Checks2Top call, and prevReversed is a
        ' toggle used when deciding whether to reverse.
        Static prevSort As String = ""
        Static prevReversed As Boolean = False

        Dim ndx, last As Integer
        Dim wasChecked As Boolean
        Dim hold_Strs() As String
        Dim hold_SortNdx() As Integer
        Dim hold_Privs As dispPrivs
        Dim aPriv As dispPriv

        wasChecked = False

        Try
            last = Me.Items.Count - 1
            ' Lists with fewer than two rows leave the order unchanged. The Finally block still
            ' records fldName as prevSort.
            If last < 1 Then
                Exit Sub
            End If

            ' After the checked rows are moved up, fldName becomes prevSort & "*". Finally stores
            ' that, so asking for the earlier field again does not match prevSort and takes the
            ' fresh-sort path with wasChecked set.
            If fldName = "Put_Checks2Top" Then
                Me.PutChecks2Top()
                fldName = prevSort & "*"
                Exit Sub
            ElseIf fldName.Trim.Length = 0 Then
                fldName = "IsChecked"
                prevSort = "XXX"
            End If
            If fldName = prevSort AndAlso Not noReverse Then
Re_Sort:
                ' Reverses in place by moving the last row forward. With [A, B, C, D] and last =
                ' 3, D goes to 0, giving [D, A, B, C]; then C goes to 1, giving [D, C, A, B]; then
                ' B goes to 2, giving [D, C, B, A].
                For ndx = last To 1 Step -1
                    aPriv = Me.Items(last)
                    Me.Items.RemoveAt(last)
                    Me.Items.Insert(last - ndx, aPriv)
                Next ndx
                prevReversed = Not prevReversed
            Else
                ' True when the previous call was Put_Checks2Top after sorting by this same field.
                If fldName = prevSort.Replace("*", "") Then
                    wasChecked = True
                End If

                ReDim hold_Strs(last)
                ReDim hold_SortNdx(last)
                ' Builds one string key per row, in row order, for the chosen field. The boolean
                ' flags go through SharedFns.fmtBool4Sort.
                Select Case fldName.ToUpper
                    Case "ISCHECKED"
                        For ndx = 0 To last
                            hold_Strs(ndx) = SharedFns.fmtBool4Sort(Me.Item(ndx).IsChecked)
                        Next ndx
                    Case "ISENABLED"
                        For ndx = 0 To last
                            hold_Strs(ndx) = SharedFns.fmtBool4Sort(Me.Item(ndx).IsEnabled)
                        Next ndx
                    Case "ISSELECTED"
                        For ndx = 0 To last
                            hold_Strs(ndx) = SharedFns.fmtBool4Sort(Me.Item(ndx).IsSelected)
                        Next ndx
                    Case "TEXT"
                        For ndx = 0 To last
                            hold_Strs(ndx) = Me.Item(ndx).Text
                        Next ndx
                    Case "DATETIME"
                        For ndx = 0 To last
                            hold_Strs(ndx) = Me.Item(ndx).DateTime
                        Next ndx
                    Case "TYPE"
                        For ndx = 0 To last
                            hold_Strs(ndx) = Me.Item(ndx).Type
                        Next ndx
                    Case "NURSEINITIALS"
                        For ndx = 0 To last
                            hold_Strs(ndx) = Me.Item(ndx).NurseInitials
                        Next ndx
                    Case "FORWHOM"
                        For ndx = 0 To last
                            hold_Strs(ndx) = Me.Item(ndx).ForWhom
                        Next ndx
                    Case "REASON"
                        For ndx = 0 To last
                            hold_Strs(ndx) = Me.Item(ndx).Reason
                        Next ndx
                    ' An unknown field beeps and changes nothing. Renaming fldName to "Oopsy"
                    ' stops Finally from overwriting prevSort, so the previous sort state is kept.
                    Case Else
                        SharedFns.SoundBeep()
                        fldName = "Oopsy"
                        Exit Sub
                End Select
                ' The code then reads hold_SortNdx(ndx) as the original index of the row that
                ' belongs at position ndx.
                Call SharedFns.Sort_strs(hold_Strs, hold_SortNdx)

                ' The rows are copied to a new list before Me.Clear. Clear and Add go through the
                ' observable collection, so bound views are notified of the new order.
                hold_Privs = New dispPrivs

                For ndx = 0 To last
                    hold_Privs.Add(Me.Item(hold_SortNdx(ndx)))
                Next ndx

                Me.Clear()
                For ndx = 0 To last
                    Me.Add(hold_Privs.Item(ndx))
                Next ndx
                ' After a Put_Checks2Top, re-sorting the earlier field is followed by a reversal
                ' when prevReversed is True. That reversal flips the flag.
                If wasChecked AndAlso Not noReverse AndAlso prevReversed Then
                    GoTo Re_Sort
                End If
                ' A fresh sort leaves prevReversed True. Each later reversal of the same field
                ' toggles it.
                prevReversed = True
            End If
        Catch ex As Exception
        Finally
            ' Runs on every Exit Sub as well as at normal completion. Exceptions caught above are
            ' dropped, and the field name is still recorded unless it was rejected.
            If fldName <> "Oopsy" Then
                prevSort = fldName
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same stable move as SortByChecked, applied to IsSelected. SetSelected calls it after each
    ''' valid change.
    ''' </summary>
    Public Sub SortBySelected() Implements NAV4_DBAcc.IdispList.SortBySelected
        Dim last, ndx As Integer
        Dim aPriv As dispPriv

        last = 0
        For ndx = 0 To Me.Items.Count - 1
            If Me.Items(ndx).IsSelected Then
                If last < ndx Then
                    aPriv = Me.Items(ndx)
                    Me.Items.RemoveAt(ndx)
                    Me.Items.Insert(last, aPriv)
                End If
                last += 1  'point to just beyond most recent selected item
            End If
        Next
    End Sub
End Class
''' <summary>
''' A bindable row describing one procedure. Its string properties feed the display, and its brush
''' properties colour the time, frequency and date cells.
''' </summary>
Public Class dispProcDtl
    Implements NAV4_DBAcc.IdispRec
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' Backing field for Text. The Text getter overwrites it from ToString on every read.
    ''' </summary>
    Dim lclText As String = ""
    Dim lclIsEnabled As Boolean = False
    Dim lclIsSelected As Boolean = False
    Dim lclIsChecked As Boolean = False
    Public Property IsChecked As Boolean Implements NAV4_DBAcc.IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property
    Public Property IsEnabled As Boolean Implements NAV4_DBAcc.IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(value As Boolean)
            lclIsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    Public Property IsSelected As Boolean Implements NAV4_DBAcc.IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(value As Boolean)
            lclIsSelected = value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    ''' <summary>
    ''' Reading Text always returns ToString(), so a value given to the setter is replaced on the
    ''' next read. The setter's main effect is the change notification.
    ''' </summary>
    Public Property Text As String Implements NAV4_DBAcc.IdispRec.Text
        Get
            lclText = Me.ToString()
            Return lclText
        End Get
        Set(value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    ''' <summary>
    ''' The three key fields start at -1 and are filled by the Procedure constructor.
    ''' FindSourceIndex matches on Proc_No and Seq_No.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclProc_No As Short = -1
    Private lclSeq_No As Integer = -1
    Private lclProcName As String = ""
    Private lclTime_of_Day As String = ""
    Private lclFromDate As String = ""
    Private lclToDate As String = ""
    Private lclFrequency As String = ""
    ''' <summary>
    ''' These brushes are assigned only through SetColors and the date setters, and each assignment
    ''' raises its own PropertyChanged.
    ''' </summary>
    Private lclTime_of_DayColor As System.Windows.Media.SolidColorBrush
    Private lclFromDateColor As System.Windows.Media.SolidColorBrush
    Private lclToDateColor As System.Windows.Media.SolidColorBrush
    Private lclFrequencyColor As System.Windows.Media.SolidColorBrush

    ''' <summary>
    ''' With every string still blank, SetColors takes its early branch and sets all four brushes to
    ''' brush_Window.
    ''' </summary>
    Public Sub New()
        SetColors()
    End Sub

    ''' <summary>
    ''' Copies the key fields and formats the display strings straight into the fields, then works
    ''' out all the brushes once with SetColors.
    ''' </summary>
    Public Sub New(ByRef proc As Procedure)

        With proc
            Me.Student_Key = .Student_Key
            Me.lclProc_No = .Proc_No
            Me.lclSeq_No = .Seq_No
            Me.lclProcName = SharedFns.Get_Proc_Name(.Proc_No)
            Me.lclTime_of_Day = SharedFns.FmtTime(.Time_Of_Day, False)
            ' Dates earlier than the cutoff literal are shown blank, which SetColors then flags
            ' with brush_Required. Other dates use the short M/d/yy form.
            If .FromDate < #12/31/1899# Then
                Me.lclFromDate = ""
            Else
                Me.lclFromDate = .FromDate.ToString("M/d/yy")
            End If
            If .ToDate < #12/31/1899# Then
                Me.lclToDate = ""
            Else
                Me.lclToDate = .ToDate.ToString("M/d/yy")
            End If
            Me.lclFrequency = .Frequency
            SetColors()
        End With
    End Sub

    Property Frequency As String
        Get

            Return lclFrequency
        End Get
        Set(value As String)
            ' Nothing becomes an empty string before trimming. The colours are recomputed because
            ' both the time and frequency brushes depend on this value.
            If value Is Nothing Then value = ""
            lclFrequency = value.Trim
            NotifyPropertyChanged("Frequency")
            Call SetColors()
        End Set
    End Property
    Property FrequencyColor As System.Windows.Media.SolidColorBrush
        Get
            Return lclFrequencyColor
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclFrequencyColor = value
            NotifyPropertyChanged("FrequencyColor")
        End Set
    End Property

    Property FromDate As String

        Get
            Return lclFromDate
        End Get
        Set(value As String)
            ' Applies the same blank rule as SetColors, but only to FromDateColor.
            lclFromDate = value.Trim
            NotifyPropertyChanged("FromDate")
            If lclFromDate.Length = 0 Then
                Me.FromDateColor = brush_Required
            Else
                Me.FromDateColor = brush_Window
            End If
        End Set
    End Property
    Property FromDateColor As System.Windows.Media.SolidColorBrush
        Get
            Return lclFromDateColor
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclFromDateColor = value
            NotifyPropertyChanged("FromDateColor")
        End Set
    End Property
    ''' <summary>
    ''' Proc_No, Seq_No and Student_Key raise no PropertyChanged. They are not displayed directly
    ''' and serve as lookup keys.
    ''' </summary>
    Property Proc_No As Short
        Get
            Return lclProc_No
        End Get
        Set(value As Short)
            lclProc_No = value
        End Set
    End Property

    Property ProcName As String
        Get
            Return lclProcName
        End Get
        Set(value As String)
            lclProcName = value.Trim
            NotifyPropertyChanged("ProcName")
        End Set
    End Property

    Property Seq_No As Integer
        Get
            Return lclSeq_No
        End Get
        Set(value As Integer)
            lclSeq_No = value
        End Set
    End Property

    Property Time_of_Day As String
        Get
            Return lclTime_of_Day
        End Get
        Set(value As String)
            lclTime_of_Day = value.Trim
            NotifyPropertyChanged("Time_of_Day")
            Call SetColors()
        End Set
    End Property
    Property Time_of_DayColor As System.Windows.Media.SolidColorBrush
        Get
            Return lclTime_of_DayColor
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclTime_of_DayColor = value
            NotifyPropertyChanged("Time_of_DayColor")
        End Set
    End Property

    Property ToDate As String
        Get
            Return lclToDate
        End Get
        Set(value As String)
            lclToDate = value.Trim
            NotifyPropertyChanged("ToDate")
            ' The order of tests matters. Blank gives brush_Required. Any numeric text, for
            ' example "30", gives brush_Window. Text that parses as a date on or after today gives
            ' brush_Window. A past date or unparseable text such as "abc" gives brush_Error.
            If lclToDate.Length = 0 Then
                Me.ToDateColor = brush_Required
            ElseIf IsNumeric(lclToDate) Then
                Me.ToDateColor = brush_Window
            ElseIf IsDate(lclToDate) AndAlso CDate(lclToDate) >= Date.Today Then
                Me.ToDateColor = brush_Window
            Else
                Me.ToDateColor = brush_Error
            End If
        End Set
    End Property
    Property ToDateColor As System.Windows.Media.SolidColorBrush
        Get
            Return lclToDateColor
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclToDateColor = value
            NotifyPropertyChanged("ToDateColor")
        End Set
    End Property

    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            lclStudent_Key = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the first index in Procs whose Proc_No, Seq_No and revNo all equal this row's
    ''' values, or -1 if there is none. The overload below ignores the revision.
    ''' </summary>
    Public Function FindSourceIndex(Procs As Visit_Procs, revNo As Short) As Integer
        For ndx As Integer = 0 To Procs.Count - 1
            If Procs(ndx).Proc_No = Proc_No AndAlso Procs(ndx).Seq_No = Seq_No AndAlso Procs(ndx).Revision_No = revNo Then
                Return ndx
            End If
        Next ndx
        Return -1
    End Function

    Public Function FindSourceIndex(Procs As Procedures) As Integer
        For ndx As Integer = 0 To Procs.Count - 1
            If Procs(ndx).Proc_No = Proc_No AndAlso Procs(ndx).Seq_No = Seq_No Then
                Return ndx
            End If
        Next ndx
        Return -1
    End Function

    ''' <summary>
    ''' Recomputes all four brushes from the current strings. The date rules repeat those in the
    ''' FromDate and ToDate setters, so the two places must change together.
    ''' </summary>
    Private Sub SetColors()
        ' When both time and frequency are blank, every brush is brush_Window, including the
        ' dates, and the date checks below are skipped.
        If lclTime_of_Day.Length = 0 AndAlso lclFrequency.Length = 0 Then
            Me.Time_of_DayColor = brush_Window
            Me.FrequencyColor = brush_Window
            Me.FromDateColor = brush_Window
            Me.ToDateColor = brush_Window
            Exit Sub
        End If

        If lclTime_of_Day.Length = 0 Then
            ' A blank time is acceptable only when the frequency contains PRN, matched
            ' case-insensitively through ToUpper. For example, "prn" gives brush_Window and
            ' "daily" gives brush_Required.
            If lclFrequency.ToUpper.Contains("PRN") Then
                Me.Time_of_DayColor = brush_Window
            Else
                Me.Time_of_DayColor = brush_Required
            End If
            Me.FrequencyColor = brush_Window
        ElseIf lclFrequency.Length = 0 Then
            Me.FrequencyColor = brush_Required
        Else
            Me.Time_of_DayColor = brush_Window
            Me.FrequencyColor = brush_Window
        End If

        If lclFromDate.Length = 0 Then
            Me.FromDateColor = brush_Required
        Else
            Me.FromDateColor = brush_Window
        End If
        If lclToDate.Length = 0 Then
            Me.ToDateColor = brush_Required
        ElseIf IsNumeric(lclToDate) Then
            Me.ToDateColor = brush_Window
        ElseIf IsDate(lclToDate) AndAlso CDate(lclToDate) >= Date.Today Then
            Me.ToDateColor = brush_Window
        Else
            Me.ToDateColor = brush_Error
        End If
    End Sub

    ''' <summary>
    ''' Shows the procedure name plus the time of day in brackets, or the frequency when the time is
    ''' blank. For example, name "Med", time "" and frequency "PRN" give "Med [PRN]", and when both
    ''' are blank the result is "Med []".
    ''' </summary>
    Public Overrides Function ToString() As String
        If lclTime_of_Day.Trim.Length > 0 Then
            Return lclProcName & " [" & lclTime_of_Day & "]"
        Else
            Return lclProcName & " [" & lclFrequency & "]"
        End If
    End Function
End Class
