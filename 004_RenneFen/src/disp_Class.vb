' Holds rows for WPF lists and combo boxes. disp3Col is one row: a reference key, three text
' columns each with its own brush, and checked, enabled and selected flags that raise
' PropertyChanged when set. disp3Cols is an observable collection of these rows that adds lookup,
' bulk flag changes and sorting. Option Compare Text makes every = and <> string comparison in
' this file ignore case, so FindIndex and the field-name checks in SortByField do too. SortByField
' remembers the last field and direction between calls on the same list, so calling it twice with
' one field reverses the order instead of sorting again.
Option Compare Text

Imports NAV4_DBAcc


#Region "disp3Col data-classes below"

Public Class disp3Col
    Implements IdispRec, System.ComponentModel.INotifyPropertyChanged

    Dim lclText As String = ""
    Dim lclIsEnabled As Boolean = False
    Dim lclIsSelected As Boolean = False
    Dim lclIsChecked As Boolean = False


    Private lclRef_Key As String, lclColumn0 As String,
    lclColumn0_Clr As System.Windows.Media.SolidColorBrush,
    lclColumn1 As String,
    lclColumn1_Clr As System.Windows.Media.SolidColorBrush,
    lclColumn2 As String,
    lclColumn2_Clr As System.Windows.Media.SolidColorBrush

    Public Sub New()
        lclRef_Key = "" : lclColumn0 = "" : lclColumn1 = "" : lclColumn2 = ""
        ' Every column starts with the same shared ProjStuf.brush_Window brush.
        lclColumn0_Clr = ProjStuf.brush_Window : lclColumn1_Clr = ProjStuf.brush_Window : lclColumn2_Clr = ProjStuf.brush_Window
    End Sub

    Public Sub New(ByVal refKey As String, ByVal col0 As String, ByVal col1 As String, ByVal col2 As String)
        lclRef_Key = refKey
        lclColumn0 = col0
        lclColumn1 = col1
        lclColumn2 = col2
    End Sub

    'here is a simple everything needs to have - just text, returns Ref_key
    Public Overrides Function ToString() As String
        Return lclRef_Key
    End Function

    Public Property IsChecked As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property

    Public Property IsEnabled As Boolean Implements IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(value As Boolean)
            lclIsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    Public Property IsSelected As Boolean Implements IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(value As Boolean)
            lclIsSelected = value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Ref_Key through ToString and overwrites lclText with it, so a
    ''' value written through the setter is not what a later read gives back.
    ''' </summary>
    Public Property Text As String Implements IdispRec.Text
        Get
            lclText = Me.ToString
            Return lclText
        End Get
        Set(value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Only the three flag setters and the Text setter call this. The column, brush and key setters
    ''' change values without notifying bound controls.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
    End Sub

    Property Column0 As String
        Get
            Return lclColumn0
        End Get
        Set(value As String)
            lclColumn0 = value
        End Set
    End Property

    Property Column0_Clr As System.Windows.Media.SolidColorBrush
        Get
            Return lclColumn0_Clr
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclColumn0_Clr = value
        End Set
    End Property

    Property Column1 As String
        Get
            Return lclColumn1
        End Get
        Set(value As String)
            lclColumn1 = value
        End Set
    End Property

    Property Column1_Clr As System.Windows.Media.SolidColorBrush
        Get
            Return lclColumn1_Clr
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclColumn1_Clr = value
        End Set
    End Property

    Property Column2 As String
        Get
            Return lclColumn2
        End Get
        Set(value As String)
            lclColumn2 = value
        End Set
    End Property

    Property Column2_Clr As System.Windows.Media.SolidColorBrush
        Get
            Return lclColumn2_Clr
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclColumn2_Clr = value
        End Set
    End Property

    Property Ref_Key As String
        Get
            Return lclRef_Key
        End Get
        Set(value As String)
            lclRef_Key = value
        End Set
    End Property

End Class

Public Class disp3Cols
    Inherits ObjectModel.ObservableCollection(Of disp3Col)
    Implements IdispList

    ''' <summary>
    ''' Linear scan that returns the first row whose key equals refKey, ignoring case, or -1 if no
    ''' row matches.
    ''' </summary>
    Public Function FindIndex(ByVal refKey As String) As Integer
        For x As Integer = 0 To Count() - 1
            If Me.Item(x).Ref_Key = refKey Then
                Return x
            End If
        Next
        Return -1
    End Function

    Public Property AllEnabled(cbo As System.Windows.Controls.ComboBox) As Boolean
        Get
            ' An empty list counts as all enabled. The first disabled row ends the scan.
            Dim allFlag As Boolean = True
            For x = 0 To Count() - 1
                If Me.Item(x).IsEnabled = False Then
                    allFlag = False : Exit For
                End If
            Next
            Return allFlag
        End Get
        Set(value As Boolean)
            ' Sets every row, then refreshes the given control so it shows the new flags. The
            ' ListView overload below differs only in which control it refreshes.
            For x = 0 To Count() - 1 : Item(x).IsEnabled = value : Next
            cbo.Items.Refresh()
        End Set
    End Property

    Public Property AllEnabled(lv As System.Windows.Controls.ListView) As Boolean
        Get
            Dim allFlag As Boolean = True
            For x = 0 To Count() - 1
                If Me.Item(x).IsEnabled = False Then
                    allFlag = False : Exit For
                End If
            Next
            Return allFlag
        End Get
        Set(value As Boolean)
            For x = 0 To Count() - 1 : Item(x).IsEnabled = value : Next
            lv.Items.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Shadows the inherited Count so the interface member maps here. It returns the same row
    ''' count.
    ''' </summary>
    Public Shadows Function Count() As Integer Implements IdispList.Count
        Return Me.Items.Count
    End Function

    Public Function CountSelected() As Integer Implements IdispList.CountSelected
        Dim cnt As Integer = 0
        For x = 0 To Count() - 1 : If Me.Item(x).IsSelected Then cnt += 1
        Next
        Return cnt
    End Function

    Public Sub deSelectAll() Implements IdispList.deSelectAll
        For x = 0 To Count() - 1 : Me.Item(x).IsSelected = False : Next
    End Sub

    Public Sub deSelectAll(cbo As System.Windows.Controls.ComboBox) Implements IdispList.deSelectAll
        For x = 0 To Count() - 1 : Me.Item(x).IsSelected = False : Next
        cbo.Items.Refresh()
    End Sub

    Public Sub deSelectAll(lv As System.Windows.Controls.ListView) Implements IdispList.deSelectAll
        For x = 0 To Count() - 1 : Me.Item(x).IsSelected = False : Next
        lv.Items.Refresh()
    End Sub

    Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
        For x = 0 To Count() - 1 : If Me.Item(x).IsSelected Then Return x
        Next
        Return -1
    End Function

    Public Function Get_Index(ByVal txt As String) As Integer Implements IdispList.Get_Index
        ' Surrounding spaces in txt are ignored and case is ignored. Because Text returns Ref_Key,
        ' this matches keys, not column text.
        txt = txt.Trim
        For x As Integer = 0 To Count() - 1
            If String.Compare(txt, Me.Item(x).Text, True) = 0 Then
                Return x
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Moves checked rows to the front in a stable way. For example, [A, B*, C, D*] first becomes
    ''' [B, A, C, D], then [B, D, A, C].
    ''' </summary>
    Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
        Dim newPos As Integer = 0, x As Integer : Dim tmp As disp3Col
        For x = 0 To Count() - 1
            If Me.Item(x).IsChecked Then
                ' newPos is never past x, so removing at x and inserting at newPos leaves the rows
                ' after x where they were, and the loop keeps visiting the right items.
                If x > newPos Then tmp = Me.Item(x) : Me.RemoveAt(x) : Me.Insert(newPos, tmp)
                newPos += 1
            End If
        Next
    End Sub


    Public Sub SetChecked(ByVal indx As Integer, ByVal [bool] As Boolean) Implements IdispList.SetChecked

    End Sub

    Public Sub SetSelected(ByVal indx As Integer, ByVal [bool] As Boolean) Implements IdispList.SetSelected

    End Sub

    Public Sub SortByChecked() Implements IdispList.SortByChecked

    End Sub

    ''' <summary>
    ''' Sorts rows by the named property, or reverses them if the same field was sorted last time.
    ''' noReverse forces a fresh ascending sort instead.
    ''' </summary>
    Public Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements IdispList.SortByField
        ' These Static locals persist between calls. The method is not Shared, so each list keeps
        ' its own last field and direction.
        Static prevFld As String = "", sortRev As Boolean = False
        Dim cols As Integer
        Dim isPrev As Boolean = False
        Dim lclShapes() As String, lclIndexes() As Integer, y As Integer

        Try
            cols = Me.Items.Count - 1 'actually, this is rows
            ' cols is the last row index, so lists with fewer than two rows are left as they are.
            ' Finally still records the field name.
            If cols < 1 Then Return

            If fldName = "Put_Checks2Top" Then
                ' Finally stores prevFld with a trailing "*". The next call with that field then
                ' fails the reverse test below but sets isPrev.
                PutChecks2Top() : fldName = prevFld & "*" : Return
            ElseIf fldName.Trim.Length = 0 Then
                ' "XXX" keeps a blank request from matching the previous field, so it always sorts
                ' by the checked flag.
                fldName = "IsChecked" : prevFld = "XXX"
            End If

            If fldName = prevFld AndAlso Not noReverse Then
same2:
                Do
                    ' Reverses in place. For [A, B, C, D], cols = 3, the last row goes to position
                    ' 0, 1, then 2: [D, A, B, C], [D, C, A, B], [D, C, B, A].
                    For y = cols To 1 Step -1
                        Dim val As disp3Col = Me.Items.Item(cols)
                        ' Works on the inner Items list directly, so the collection raises no
                        ' CollectionChanged for these moves.
                        Me.Items.RemoveAt(cols) : Me.Items.Insert(cols - y, val)
                    Next
                    sortRev = Not sortRev : Exit Do
                Loop
                Return
            ElseIf fldName = prevFld.Replace("*", "") Then
                isPrev = True
            End If

            ReDim lclShapes(cols) : ReDim lclIndexes(cols)
            Dim fld As String = fldName.ToUpper
            Select Case fld
                Case "ISCHECKED"
                    ' Each row gets a string sort key at its own index. Booleans are formatted by
                    ' fmtBool4Sort so they sort as text.
                    For y = 0 To cols : lclShapes(y) = SharedFns.fmtBool4Sort(Me.Item(y).IsChecked) : Next
                Case "ISENABLED"
                    For y = 0 To cols : lclShapes(y) = SharedFns.fmtBool4Sort(Me.Item(y).IsEnabled) : Next
                Case "ISSELECTED"
                    For y = 0 To cols : lclShapes(y) = SharedFns.fmtBool4Sort(Me.Item(y).IsSelected) : Next
                Case "TEXT"
                    For y = 0 To cols : lclShapes(y) = Me.Item(y).Text : Next
                Case "REF_KEY"
                    For y = 0 To cols : lclShapes(y) = Me.Item(y).Ref_Key : Next
                Case "COLUMN0"
                    For y = 0 To cols : lclShapes(y) = Me.Item(y).Column0 : Next
                Case "COLUMN1"
                    ' Column1 is keyed through fmtDate4Sort, so it is ordered as a date rather
                    ' than as plain text.
                    For y = 0 To cols : lclShapes(y) = SharedFns.fmtDate4Sort(Me.Item(y).Column1) : Next
                Case "COLUMN2"
                    For y = 0 To cols : lclShapes(y) = Me.Item(y).Column2 : Next
                Case Else
                    ' An unknown field leaves the list unchanged. "Oopsy" stops Finally from
                    ' replacing the remembered field.
                    SharedFns.SoundBeep() : fldName = "Oopsy" : Return
            End Select


            ' After this call, lclIndexes is read as the new order: new row y is old row
            ' lclIndexes(y).
            SharedFns.Sort_strs(lclShapes, lclIndexes)

            Dim listCopy As New disp3Cols
            For y = 0 To cols : listCopy.Add(Me.Item(lclIndexes(y))) : Next
            ' Rebuilding through Clear and Add, unlike the reversal, raises collection
            ' notifications.
            Me.Clear() : For y = 0 To cols : Me.Add(listCopy.Item(y)) : Next
            ' Picking the same field after Put_Checks2Top still flips direction, starting from a
            ' fresh sort. If the last state was ascending, it jumps back to reverse. Otherwise
            ' sortRev marks the list as ascending.
            If isPrev AndAlso sortRev AndAlso Not noReverse Then GoTo same2 Else sortRev = True

        Catch ex As Exception
            'I want the program to keep running in case something wasn't sortable in the list here
        Finally
            ' Runs on every Return too. So prevFld always holds the last field accepted, including
            ' the starred name after Put_Checks2Top.
            If fldName <> "Oopsy" Then prevFld = fldName
        End Try
    End Sub

    Public Sub SortBySelected() Implements IdispList.SortBySelected

    End Sub

End Class

#End Region
