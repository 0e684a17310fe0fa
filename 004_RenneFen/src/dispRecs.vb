' Wraps records for list display in WPF lists, with change notices so bound ComboBox and ListView
' rows update. dispAuxRec holds up to three text columns, a tag and an integer key, and
' dispAuxInfo is the ObservableCollection that selects, checks, finds and reorders them.
' dispIHPDtl is built from an IHP record: it turns its dates into short strings and resolves its
' creator, and it recolours the creator and date cells whenever they are set. Option Compare Text
' makes the plain = string tests case-insensitive, including the field-name tests in SortByField.
Option Compare Text
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Media
Imports NAV4_DBAcc

Public Class dispAuxRec
  Implements IdispRec, INotifyPropertyChanged
  Private lclText As String = ""
  Private lclIsEnabled As Boolean = True
  Private lclIsSelected As Boolean = False
  Private lclIsChecked As Boolean = False
  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
  Private lclColumn0 As String = ""
  ''' <summary>
  ''' The colour brush for Column0, starting as brush_Window; the class itself never changes it,
  ''' only callers through Column0Color.
  ''' </summary>
  Private lclColumn0Color As SolidColorBrush = brush_Window
  Private lclColumn1 As String = ""
  Private lclColumn2 As String = ""
  Private lclTag As String = ""
  ''' <summary>
  ''' The default of -1 stays until a caller sets UniqKey or uses the five-argument constructor.
  ''' </summary>
  Private lclUniqKey As Integer = -1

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
  ''' The getter rebuilds the value from ToString on every read, so a value given to the setter is
  ''' replaced at the next read; bindings see the joined columns, not the assigned text.
  ''' </summary>
  Public Property Text As String Implements IdispRec.Text
    Get
      lclText = ToString()
      Return lclText
    End Get
    Set(value As String)
      lclText = value
      NotifyPropertyChanged("Text")
    End Set
  End Property
  Private Sub NotifyPropertyChanged(info As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
  End Sub


  Public Property Column0 As String
    Get
      Return lclColumn0
    End Get
    Set(value As String)
      ' Setters trim, but the constructors store their arguments untrimmed and raise no
      ' PropertyChanged.
      lclColumn0 = value.Trim
      NotifyPropertyChanged("Column0")
    End Set
  End Property
  Public Property Column0Color As SolidColorBrush
    Get
      Return lclColumn0Color
    End Get
    Set(value As SolidColorBrush)
      lclColumn0Color = value
      NotifyPropertyChanged("Column0Color")
    End Set
  End Property
  Public Property Column1 As String
    Get
      Return lclColumn1
    End Get
    Set(value As String)
      lclColumn1 = value.Trim
      NotifyPropertyChanged("Column1")
    End Set
  End Property
  Public Property Column2 As String
    Get
      Return lclColumn2
    End Get
    Set(value As String)
      lclColumn2 = value.Trim
      NotifyPropertyChanged("Column2")
    End Set
  End Property
  Public Property Tag As String
    Get
      Return lclTag
    End Get
    Set(value As String)
      lclTag = value.Trim
      NotifyPropertyChanged("Tag")
    End Set
  End Property
  Public Property UniqKey As Integer
    Get
      Return lclUniqKey
    End Get
    Set(value As Integer)
      lclUniqKey = value
      NotifyPropertyChanged("UniqKey")
    End Set
  End Property
  Public Sub New()
  End Sub
  Public Sub New(col0 As String)
    lclText = col0
    lclColumn0 = col0
  End Sub
  Public Sub New(col0 As String, col1 As String)
    lclText = col0
    lclColumn0 = col0
    lclColumn1 = col1
  End Sub
  Public Sub New(col0 As String, col1 As String, col2 As String)
    lclText = col0
    lclColumn0 = col0
    lclColumn1 = col1
    lclColumn2 = col2
  End Sub
  Public Sub New(col0 As String, col1 As String, col2 As String, tg As String)
    lclText = col0
    lclColumn0 = col0
    lclColumn1 = col1
    lclColumn2 = col2
    lclTag = tg
  End Sub
  Public Sub New(col0 As String, col1 As String, col2 As String, tg As String, ky As Integer)
    lclText = col0
    lclColumn0 = col0
    lclColumn1 = col1
    lclColumn2 = col2
    lclTag = tg
    lclUniqKey = ky
  End Sub
  ''' <summary>
  ''' Joins the three columns with "|" separators, always giving two bars even when a column is
  ''' empty; for example "A", "" and "C" give "A||C". Text and dispAuxInfo.Get_Index rely on this
  ''' form.
  ''' </summary>
  Public Overrides Function ToString() As String
    Dim sB As String = ""

    If lclColumn0.Length > 0 Then
      sB = lclColumn0
    End If
    sB &= "|"
    If lclColumn1.Length > 0 Then
      sB &= lclColumn1
    End If
    sB &= "|"
    If lclColumn2.Length > 0 Then
      sB &= lclColumn2
    End If  '*************************************************************

    Return sB
  End Function
  ''' <summary>
  ''' Linear search of eDocs for the entry whose Seq_No equals this record's UniqKey; returns its
  ''' position, or -1 when none matches or the list is empty.
  ''' </summary>
  Public Function FindIndex(eDocs As ExtDocuments) As Integer  'NOT USED
    For ix As Integer = 0 To eDocs.Count - 1
      If lclUniqKey = eDocs.Item(ix).Seq_No Then
        Return ix
      End If
    Next
    Return -1
  End Function
End Class

Public Class dispAuxInfo
  Inherits ObservableCollection(Of dispAuxRec)
  Implements IdispList
  Public Sub New()
  End Sub
  ''' <summary>
  ''' Returns the position of the first checked record, or -1 when none is checked or the list is
  ''' empty.
  ''' </summary>
  Public Function FirstCheckedIndex() As Integer
    For ix As Integer = 0 To Me.Count - 1
      If Me.Item(ix).IsChecked = True Then
        Return ix
      End If
    Next
    Return -1
  End Function
  ''' <summary>
  ''' The getter is True for an empty list and stops at the first disabled record. The setter writes
  ''' every record and then refreshes the ComboBox so it redraws its items.
  ''' </summary>
  Public Property AllEnabled(cbo As ComboBox) As Boolean
    Get   '***** NOT TOTALLY SURE IF THIS WORKS RIGHT
      AllEnabled = True
      For ix As Integer = 0 To Me.Count - 1
        If Me.Item(ix).IsEnabled = True Then
          Continue For
        Else
          AllEnabled = False
          Exit Property
        End If
      Next

    End Get
    Set(value As Boolean)
      For ix As Integer = 0 To Me.Count - 1
        Me.Item(ix).IsEnabled = value
      Next
      cbo.Items.Refresh()

    End Set
  End Property
  ''' <summary>
  ''' Same as the ComboBox form, except that the setter refreshes a ListView.
  ''' </summary>
  Public Property AllEnabled(lv As ListView) As Boolean
    Get   '***** NOT TOTALLY SURE IF THIS WORKS RIGHT
      AllEnabled = True
      For ix As Integer = 0 To Me.Count - 1
        If Me.Item(ix).IsEnabled = True Then
          Continue For
        Else
          AllEnabled = False
          Exit Property
        End If
      Next

    End Get
    Set(value As Boolean)
      For ix As Integer = 0 To Me.Count - 1
        Me.Item(ix).IsEnabled = value
      Next
      lv.Items.Refresh()

    End Set
  End Property
  ''' <summary>
  ''' Returns the number of records, to satisfy IdispList.Count; the loops below use it as their
  ''' bound.
  ''' </summary>
  Public Function Count() As Integer Implements IdispList.Count
    Count = Me.Items.Count()
  End Function
  Public Function CountSelected() As Integer Implements IdispList.CountSelected
    CountSelected = 0
    For ix As Integer = 0 To Me.Count - 1
      If Me.Item(ix).IsSelected = True Then
        CountSelected += 1
      End If
    Next
  End Function
  Public Sub deSelectAll() Implements IdispList.deSelectAll
    For ix As Integer = 0 To Me.Count - 1
      Me.Item(ix).IsSelected = False
    Next
  End Sub
  ''' <summary>
  ''' Clears IsSelected on each record, then refreshes the ComboBox so it redraws its items.
  ''' </summary>
  Public Sub deSelectAll(cbo As ComboBox) Implements IdispList.deSelectAll
    For ix As Integer = 0 To Me.Count - 1
      Me.Item(ix).IsSelected = False
    Next
    cbo.Items.Refresh()
  End Sub
  Public Sub deSelectAll(lv As ListView) Implements IdispList.deSelectAll
    For ix As Integer = 0 To Me.Count - 1
      Me.Item(ix).IsSelected = False
    Next
    lv.Items.Refresh()
  End Sub
  Public Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
    For ix As Integer = 0 To Me.Count - 1
      If Me.Item(ix).IsSelected = True Then
        Return ix
      End If
    Next
    Return -1
  End Function
  ''' <summary>
  ''' The argument is trimmed and compared without case against each record's Text, which is the
  ''' bar-joined columns; to find columns "A", "" and "C", pass "A||C". Returns -1 when nothing
  ''' matches.
  ''' </summary>
  Public Function Get_Index(txt As String) As Integer Implements IdispList.Get_Index
    txt = txt.Trim
    For ix As Integer = 0 To Me.Count - 1
      If String.Compare(txt, Me.Item(ix).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
        Return ix
      End If
    Next
    Return -1
  End Function
  ''' <summary>
  ''' Moves checked records to the top and keeps the order of both groups. lclIX is the next free
  ''' top slot. For example, with B and D checked, [A, B, C, D] becomes [B, A, C, D] and then [B, D,
  ''' A, C].
  ''' </summary>
  Public Sub PutChecks2Top() Implements IdispList.PutChecks2Top
    Dim lclIX As Integer = 0
    For ix As Integer = 0 To Me.Count - 1
      If Me.Item(ix).IsChecked = True Then
        If ix > lclIX Then
          Dim rec As dispAuxRec = Me.Item(ix)
          Me.RemoveAt(ix)
          Me.Insert(lclIX, rec)
        End If
        lclIX += 1
      End If
    Next
  End Sub
  ''' <summary>
  ''' Positions outside 0 to Count-1 are ignored, so -1 from the index finders is harmless here.
  ''' </summary>
  Public Sub SetChecked(indx As Integer, bool As Boolean) Implements IdispList.SetChecked
    If indx < 0 OrElse indx >= Me.Count Then Return
    Me.Item(indx).IsChecked = bool

  End Sub
  Public Sub SetSelected(indx As Integer, bool As Boolean) Implements IdispList.SetSelected
    If indx < 0 OrElse indx >= Me.Count Then Return
    Me.Item(indx).IsSelected = bool
  End Sub
  ''' <summary>
  ''' Works on the inner Items list, so unlike PutChecks2Top its moves raise no CollectionChanged
  ''' events.
  ''' </summary>
  Public Sub SortByChecked() Implements IdispList.SortByChecked 'NOT USED OFTEN IN THIS APP
    Dim lclIX As Integer = 0
    For ix As Integer = 0 To Me.Items.Count - 1   '<-- SORTS NON-CHECKED ITEMS TO BOTTOM
      If Me.Items(ix).IsChecked = True Then
        If lclIX < ix Then
          Dim rec As dispAuxRec = Me.Items(ix)
          Me.Items.RemoveAt(ix)
          Me.Items.Insert(lclIX, rec)
        End If
        lclIX += 1
      End If
    Next
  End Sub
  ''' <summary>
  ''' Reorders the list by a named field. prevFldName and reversed are Static locals, so they
  ''' persist between calls on this collection. Naming the same field twice in a row flips the
  ''' current order unless noReverse is set.
  ''' </summary>
  Public Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements IdispList.SortByField
    'lv.Sort Not safe to use Me.Sort(lv.Sort is a void method)as WILL REVERSE if called 2x in a row
    Static prevFldName As String = ""
    Static reversed As Boolean = False
    Dim lim As Integer
    Try
      lim = Me.Items.Count - 1
      ' Lists of zero or one record have nothing to sort.
      If lim < 1 Then Exit Sub    '-catch for possible Zero length list
      If fldName = "Put_Checks2Top" Then
        PutChecks2Top()
        ' After moving checks to the top, the asterisk is saved into prevFldName by the Finally
        ' block. The next sort by the former field then counts as a re-sort rather than a
        ' reversal.
        fldName = prevFldName & "*" 'the asterisk is a trigger for re-sort to change checked to reverse-checked
        Exit Sub
      End If
      ' A blank name sorts by IsChecked, and "XXX" keeps this call from being seen as a repeat of
      ' the last field.
      If fldName.Trim.Length = 0 Then
        fldName = "IsChecked"
        prevFldName = "XXX"
      End If
      If fldName = prevFldName AndAlso Not noReverse Then
rvrse:
        ' Reverses the list in place by taking the last record each pass. With lim = 2, [A, B, C]
        ' becomes [C, A, B] when sx = 2, then [C, B, A] when sx = 1.
        For sx As Integer = lim To 1 Step -1
          Dim Aux As dispAuxRec = Me.Items(lim)
          Me.Items.RemoveAt(lim)
          Me.Items.Insert(lim - sx, Aux)
        Next
        reversed = Not reversed
        Exit Sub      'reversal DONE *******************************
      End If
      Dim flgRsvrs As Boolean = False
      ' True when the previous call was Put_Checks2Top on this same field, after the asterisk is
      ' stripped.
      If fldName = prevFldName.Replace("*", "") Then
        flgRsvrs = True
      End If

      ' srtCol holds one sort key per record, and rxCol is read after Sort_strs as the record
      ' positions in sorted-key order.
      Dim srtCol(lim) As String
      Dim rxCol(lim) As Integer

      Select Case fldName.ToUpper
        Case "ISCHECKED"
          For ix As Integer = 0 To lim
            srtCol(ix) = fmtBool4Sort(Me.Items(ix).IsChecked)
          Next
        Case "ISENABLED"
          For ix As Integer = 0 To lim
            srtCol(ix) = fmtBool4Sort(Me.Items(ix).IsEnabled)
          Next
        Case "ISSELECTED"
          For ix As Integer = 0 To lim
            srtCol(ix) = fmtBool4Sort(Me.Items(ix).IsSelected)
          Next
        Case "TEXT"
          For ix As Integer = 0 To lim
            srtCol(ix) = Me.Items(ix).Text
          Next
        Case "COLUMN0"
          For ix As Integer = 0 To lim
            srtCol(ix) = Me.Items(ix).Column0
          Next
        Case "COLUMN1"
          For ix As Integer = 0 To lim
            srtCol(ix) = Me.Items(ix).Column1
          Next
        Case "COLUMN2"
          For ix As Integer = 0 To lim
            srtCol(ix) = Me.Items(ix).Column2
          Next
        Case "UNIQKEY"
          For ix As Integer = 0 To lim
            ' Pads to nine digits so text order matches numeric order; 42 gives "000000042", which
            ' sorts before "000000100".
            srtCol(ix) = Me.Items(ix).UniqKey.ToString("000000000")
          Next
        Case "TAG"
          For ix As Integer = 0 To lim
            srtCol(ix) = Me.Items(ix).Tag
          Next
        Case Else
          SoundBeep()
          ' "Oopsy" tells the Finally block to leave prevFldName unchanged for an unknown field.
          fldName = "Oopsy"
          Exit Sub
      End Select

      Sort_strs(srtCol, rxCol)

      ' The records are first collected in sorted order in a separate list, because Me cannot be
      ' read by the old positions once its items start moving. Me is then cleared and refilled.
      Dim AllDocs2 As New dispAuxInfo
      For ix As Integer = 0 To lim
        AllDocs2.Add(Me.Item(rxCol(ix)))
      Next

      Me.Clear()
      For ix As Integer = 0 To lim
        Me.Add(AllDocs2(ix))
      Next
      ' A re-sort after Put_Checks2Top restores a reversed order by jumping back to the reversal,
      ' which also flips the flag. Otherwise the list counts as reversed from now on.
      If flgRsvrs = True AndAlso (Not noReverse AndAlso reversed = True) Then
        GoTo rvrse
      Else
        reversed = True
      End If
    Catch ex As Exception
    Finally
      ' Exceptions are swallowed. For any other exit, the name in effect, possibly with an
      ' asterisk or substituted, becomes prevFldName.
      If fldName = "Oopsy" Then
      Else
        prevFldName = fldName
      End If
    End Try
  End Sub
  Public Sub SortBySelected() Implements IdispList.SortBySelected
    Dim lclIX As Integer = 0
    For ix As Integer = 0 To Me.Items.Count - 1   '<-- SORTS NON-SELECTED ITEMS TO BOTTOM
      If Me.Items(ix).IsSelected = True Then
        If lclIX < ix Then
          Dim rec As dispAuxRec = Me.Items(ix)
          Me.Items.RemoveAt(ix)
          Me.Items.Insert(lclIX, rec)
        End If
        lclIX += 1
      End If
    Next
  End Sub

End Class

Public Class dispIHPDtl
  Implements IdispRec, INotifyPropertyChanged

  Private lclText As String = ""
  ''' <summary>
  ''' Unlike dispAuxRec, records of this type start disabled.
  ''' </summary>
  Private lclIsEnabled As Boolean = False
  Private lclIsSelected As Boolean = False
  Private lclIsChecked As Boolean = False
  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
  Private lclStudent_Key As Integer = -1
  Private lclIHP_No As Short = -1
  Private lclSeq_No As Integer = -1
  Private lclIHP_Name As String
  Private lclFromDate As String = ""
  Private lclToDate As String = ""
  Private lclCreated_By As String = ""
  '-----------------------
  Private lclFromDateColor As SolidColorBrush
  Private lclToDateColor As SolidColorBrush
  Private lclCreated_ByColor As SolidColorBrush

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
  Public Property Text As String Implements IdispRec.Text
    Get
      lclText = ToString()
      Return lclText
    End Get
    Set(value As String)
      lclText = value
      NotifyPropertyChanged("Text")
    End Set
  End Property
  Private Sub NotifyPropertyChanged(info As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
  End Sub

  ''' <summary>
  ''' Setting the value also sets the colour through its property: an empty value gets
  ''' brush_Required and any other gets brush_Window. Both changes are raised.
  ''' </summary>
  Public Property Created_By As String
    Get
      Return lclCreated_By
    End Get
    Set(value As String)
      lclCreated_By = value.Trim
      NotifyPropertyChanged("Created_By")
      ' The colour is set through the property, so a Created_ByColor change is raised, as FromDate
      ' and ToDate also do.
      If lclCreated_By.Length = 0 Then
        Created_ByColor = brush_Required
      Else
        Created_ByColor = brush_Window
      End If

    End Set
  End Property
  Public Property Created_ByColor As SolidColorBrush
    Get
      Return lclCreated_ByColor
    End Get
    Set(value As SolidColorBrush)
      lclCreated_ByColor = value
      NotifyPropertyChanged("Created_ByColor")
    End Set
  End Property
  ''' <summary>
  ''' An empty FromDate is coloured brush_Required; any non-empty text is accepted without date
  ''' checks.
  ''' </summary>
  Public Property FromDate As String
    Get
      Return lclFromDate
    End Get
    Set(value As String)
      lclFromDate = value.Trim
      NotifyPropertyChanged("FromDate")
      If lclFromDate.Length = 0 Then
        FromDateColor = brush_Required
      Else
        FromDateColor = brush_Window
      End If
    End Set
  End Property
  Public Property FromDateColor As SolidColorBrush
    Get
      Return lclFromDateColor
    End Get
    Set(value As SolidColorBrush)
      lclFromDateColor = value
      NotifyPropertyChanged("FromDateColor")
    End Set
  End Property
  Public Property IHP_Name As String
    Get
      Return lclIHP_Name
    End Get
    Set(value As String)
      lclIHP_Name = value.Trim
      NotifyPropertyChanged("IHP_Name")
    End Set
  End Property
  ''' <summary>
  ''' IHP_No, Seq_No and Student_Key raise no PropertyChanged, so bound views do not see their
  ''' changes.
  ''' </summary>
  Public Property IHP_No As Short
    Get
      Return lclIHP_No
    End Get
    Set(value As Short)
      lclIHP_No = value
    End Set
  End Property
  Public Property Seq_No As Integer
    Get
      Return lclSeq_No
    End Get
    Set(value As Integer)
      lclSeq_No = value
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
  ''' An empty value gets brush_Required, and a purely numeric value is accepted. Text that is not a
  ''' date, or a date before today, gets brush_Error. For example, a past date such as "1/5/20" is
  ''' shown as an error.
  ''' </summary>
  Public Property ToDate As String
    Get
      Return lclToDate
    End Get
    Set(value As String)
      lclToDate = value.Trim
      NotifyPropertyChanged("ToDate")
      If lclToDate.Length = 0 Then
        ToDateColor = brush_Required
      ElseIf IsNumeric(lclToDate) Then
        ToDateColor = brush_Window
      ElseIf Not IsDate(lclToDate) OrElse CDate(lclToDate) < Date.Today Then
        ToDateColor = brush_Error
      Else
        ToDateColor = brush_Window
      End If
    End Set
  End Property
  Public Property ToDateColor As SolidColorBrush
    Get
      Return lclToDateColor
    End Get
    Set(value As SolidColorBrush)
      lclToDateColor = value
      NotifyPropertyChanged("ToDateColor")
    End Set
  End Property

  Public Sub New()
    SetColors()
  End Sub
  ''' <summary>
  ''' Fills the fields directly, so no change events fire during construction. Dates earlier than
  ''' 1/3/1900 become empty strings, and other dates use the short M/d/yy form, such as 3/7/24.
  ''' </summary>
  Public Sub New(ByRef proc As IHP)
    With proc
      Student_Key = .Student_Key
      lclIHP_No = .IHP_No
      lclSeq_No = .Seq_No
      lclIHP_Name = .IHP_Name
      If .FromDate < #1/3/1900# Then
        lclFromDate = ""
      Else
        lclFromDate = .FromDate.ToString("M/d/yy")
      End If
      If .ToDate < #1/3/1900# Then
        lclToDate = ""
      Else
        lclToDate = .ToDate.ToString("M/d/yy")
      End If
      If .Created_By.Trim.Length = 0 Then
        lclCreated_By = ""
      Else
        ' When the user found has Initials equal to the stored Created_By, it is shown as
        ' "initials - user name"; otherwise the stored text is kept.
        Dim usr As NA_User = NA_Users.Find_Rec(allSchls.ListofActiveSchools, .Created_By, True)
        If usr.Initials = .Created_By Then
          lclCreated_By = usr.Initials & " - " & usr.User_Name
        Else
          lclCreated_By = .Created_By
        End If
      End If
      SetColors()
    End With
  End Sub

  ''' <summary>
  ''' A source record matches only when both IHP_No and Seq_No agree; returns -1 when none does.
  ''' </summary>
  Public Function FindSourceIndex(IHPrecs As IHPs) As Integer
    For ix As Integer = 0 To IHPrecs.Count - 1
      If IHPrecs.Item(ix).IHP_No = lclIHP_No AndAlso IHPrecs.Item(ix).Seq_No = lclSeq_No Then
        Return ix
      End If
    Next
    Return -1
  End Function

  ''' <summary>
  ''' Sets the starting colours from the stored fields. When both dates are empty, neither date is
  ''' flagged as required. Otherwise an empty date is required, and ToDate follows the same numeric,
  ''' date and past-date tests as its setter.
  ''' </summary>
  Private Sub SetColors()
    If lclCreated_By.Length = 0 Then
      lclCreated_ByColor = brush_Required
    Else
      lclCreated_ByColor = brush_Window
    End If
    If lclFromDate.Length = 0 AndAlso lclToDate.Length = 0 Then
      lclFromDateColor = brush_Window
      lclToDateColor = brush_Window
      Return
    End If
    If lclFromDate.Length = 0 Then
      lclFromDateColor = brush_Required
    Else
      lclFromDateColor = brush_Window
    End If
    If lclToDate.Length = 0 Then
      lclToDateColor = brush_Required
    ElseIf IsNumeric(lclToDate) Then
      ToDateColor = brush_Window
    ElseIf Not IsDate(lclToDate) OrElse CDate(lclToDate) < Date.Today Then
      ToDateColor = brush_Error
    Else
      lclToDateColor = brush_Window
    End If
  End Sub

  ''' <summary>
  ''' Returns only the plan name, so Text and any list showing this record display IHP_Name.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return lclIHP_Name
  End Function
End Class
