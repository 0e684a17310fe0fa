' Holds scheduled medication rows and immunization entries for display in WPF list and combo
' controls, plus a converter that turns a hex string into a brush. dispMedProcs is an observable
' list built from a clsSchedMeds schedule. It supports lookup by keys, bulk enable and select
' changes, moving checked or selected rows to the top, and a column sort that remembers the last
' field and toggles direction on repeat calls. Methods that take a ComboBox or ListView call
' Items.Refresh on it after changing row flags, so the control redraws. dispImmReq is a single
' immunization entry whose flag properties raise PropertyChanged for binding. Because of Option
' Compare Text, the = and <> string comparisons and string Select Case in this file ignore case.
Option Compare Text
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media

Public Class dispMedProcs
  Inherits ObservableCollection(Of dispMedProc)
  Implements NAV4_DBAcc.IdispList

  Sub New()
    MyBase.New

  End Sub

  ''' <summary>
  ''' Builds one dispMedProc per schedule entry, passing isToday and alertInterv through to it. When
  ''' showPRNs is False, an entry is dropped only if its Frequency contains "PRN" and its AdminTime
  ''' is blank or whitespace. String.Contains is a .NET call, so the "PRN" test stays case-sensitive
  ''' despite Option Compare Text.
  ''' </summary>
  Public Sub New(ByRef schds As NAV4_DBAcc.clsSchedMeds, ByVal isToday As Boolean, ByVal alertInterv As Integer, ByVal showPRNs As Boolean)
    MyBase.New
    Dim med As dispMedProc
    For ndx = 0 To schds.Count() - 1
      med = New dispMedProc(schds(ndx), isToday, alertInterv)
      If showPRNs OrElse Not med.Frequency.Contains("PRN") OrElse med.AdminTime.Trim.Length <> 0 Then Me.Add(med)
    Next
  End Sub

  ''' <summary>
  ''' Scans every row for ones matching ky, mKey and mNo. The first such row whose AdminTime also
  ''' equals admTim is returned at once. Failing that, the last row matching only the three keys is
  ''' returned, or -1 when none match. Example: rows 2 and 5 share the keys with times "0800" and
  ''' "1200"; searching "1600" returns 5 and searching "0800" returns 2.
  ''' </summary>
  Public Function FindIndex(ByVal ky As Int32, ByVal mKey As Int16, ByVal mNo As Integer, ByVal admTim As String) As Integer
    Dim ndxAt As Integer = -1
    For ndx = 0 To Count() - 1
      If Me.Item(ndx).Student_Key = ky Then
        If Me.Item(ndx).Rec_Key = mKey AndAlso Me.Item(ndx).Rec_No = mNo Then
          If Me.Item(ndx).AdminTime = admTim Then Return ndx
          ndxAt = ndx
        End If
      End If
    Next
    Return ndxAt
  End Function

  ''' <summary>
  ''' Never returns Nothing: a miss yields a new default dispMedProc, so callers can't test for
  ''' Nothing to detect absence. Because of FindIndex's fallback, the returned row may have a
  ''' different AdminTime.
  ''' </summary>
  Public Function Get_Item(ByRef itm As dispMedProc) As dispMedProc
    Dim indx As Integer = FindIndex(itm.Student_Key, itm.Rec_Key, itm.Rec_No, itm.AdminTime)
    If indx = -1 Then Return New dispMedProc Else Return Me.Item(indx)
  End Function

  ''' <summary>
  ''' For each entry in schedMeds, recolors the first row with the same ReferenceNo, and skips
  ''' entries with no matching row. The cost is entries times rows.
  ''' </summary>
  Public Sub SetAllAdminTimeColors(ByRef schedMeds As NAV4_DBAcc.clsSchedMeds, ByVal isToday As Boolean, ByVal alertInterv As Integer)
    Dim indx As Integer
    For Each med In schedMeds
      For indx = 0 To Me.Count - 1
        If Me.Item(indx).ReferenceNo = med.ReferenceNo Then
          Me.Item(indx).SetAdminTimeColor(med, isToday, alertInterv)
          Exit For
        End If
      Next
    Next
  End Sub

  ''' <summary>
  ''' The getter ignores cbo and returns True for an empty list. The setter changes nothing when cbo
  ''' is Nothing. Otherwise it sets every row and refreshes the combo's items so the display
  ''' updates.
  ''' </summary>
  Public Property AllEnabled(ByVal cbo As ComboBox) As Boolean
    Get
      Dim allOK As Boolean = True
      For ndx = 0 To Me.Count - 1
        If Not Me.Item(ndx).IsEnabled Then
          allOK = False
          Exit For
        End If
      Next
      Return allOK
    End Get
    Set(value As Boolean)
      If cbo IsNot Nothing Then
        For ndx As Integer = 0 To Me.Count - 1
          Me.Item(ndx).IsEnabled = value
        Next
        cbo.Items.Refresh()
      End If
    End Set
  End Property
  ''' <summary>
  ''' Same as the ComboBox overload, but refreshes a ListView instead.
  ''' </summary>
  Public Property AllEnabled(ByVal lv As ListView) As Boolean
    Get
      Dim allOK As Boolean = True
      For ndx = 0 To Me.Count - 1
        If Not Me.Item(ndx).IsEnabled Then
          allOK = False
          Exit For
        End If
      Next
      Return allOK
    End Get
    Set(value As Boolean)
      If lv IsNot Nothing Then
        For ndx As Integer = 0 To Me.Count - 1
          Me.Item(ndx).IsEnabled = value
        Next
        lv.Items.Refresh()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Exposes the base Count as a method to satisfy IdispList.
  ''' </summary>
  Public Function Count() As Integer Implements NAV4_DBAcc.IdispList.Count
    Return MyBase.Count
  End Function

#Region "Selected Property"
  ''' <summary>
  ''' Uses the function name itself as the running total.
  ''' </summary>
  Public Function CountSelected() As Integer Implements NAV4_DBAcc.IdispList.CountSelected
    CountSelected = 0
    For ndx As Integer = 0 To Me.Count - 1
      If Me.Item(ndx).IsSelected Then CountSelected += 1
    Next
  End Function

  Public Sub deSelectAll() Implements NAV4_DBAcc.IdispList.deSelectAll
    For ndx As Integer = 0 To Me.Count - 1
      Me.Item(ndx).IsSelected = False
    Next
  End Sub
  ''' <summary>
  ''' cbo must not be Nothing, because Items.Refresh is called on it directly.
  ''' </summary>
  Public Sub deSelectAll(ByVal cbo As ComboBox) Implements NAV4_DBAcc.IdispList.deSelectAll
    For ndx As Integer = 0 To Me.Count - 1
      Me.Item(ndx).IsSelected = False
    Next
    cbo.Items.Refresh()
  End Sub
  Public Sub deSelectAll(ByVal lv As ListView) Implements NAV4_DBAcc.IdispList.deSelectAll
    For ndx As Integer = 0 To Me.Count - 1
      Me.Item(ndx).IsSelected = False
    Next
    lv.Items.Refresh()
  End Sub

  ''' <summary>
  ''' Returns -1 when no row is selected or the list is empty.
  ''' </summary>
  Public Function FirstSelectedIndex() As Integer Implements NAV4_DBAcc.IdispList.FirstSelectedIndex
    For ndx As Integer = 0 To Me.Count - 1
      If Me.Item(ndx).IsSelected Then Return ndx
    Next
    Return -1
  End Function

  ''' <summary>
  ''' Only the search text is trimmed; each row's Text is compared as stored, ignoring case under
  ''' the invariant culture. Returns the first match or -1.
  ''' </summary>
  Public Function Get_Index(ByVal txt As String) As Integer Implements NAV4_DBAcc.IdispList.Get_Index
    txt = txt.Trim()
    For indx As Integer = 0 To Count() - 1
      If String.Compare(txt, Me.Item(indx).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return indx
    Next
    Return -1
  End Function

  ''' <summary>
  ''' Moves checked rows to the front while keeping their order; chkNdx is the next slot for a
  ''' checked row. Moving a row back from srcNdx to chkNdx shifts the rows in between right by one.
  ''' The row now at srcNdx has therefore already been visited, so the loop can go on at srcNdx+1.
  ''' Example: [A*, b, C*, d] becomes [A*, C*, b, d]. It uses Me.RemoveAt and Me.Insert, so
  ''' CollectionChanged fires for each move.
  ''' </summary>
  Public Sub PutChecks2Top() Implements NAV4_DBAcc.IdispList.PutChecks2Top
    Dim chkNdx As Integer = 0
    For srcNdx As Integer = 0 To Me.Count - 1
      If Me.Item(srcNdx).IsChecked() Then
        If srcNdx > chkNdx Then
          Dim holdItem As dispMedProc = Me.Item(srcNdx)
          Me.RemoveAt(srcNdx)
          Me.Insert(chkNdx, holdItem)
        End If
        chkNdx += 1
      End If
    Next
  End Sub

  Public Sub SetChecked(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetChecked
    ' Only indices 0 to Count-1 are applied; any other index leaves the list unchanged and
    ' unsorted.
    If indx >= 0 AndAlso indx < Me.Count Then
      Me.Item(indx).IsChecked = bool
      ' Regroups right after each change so checked rows stay together at the top.
      SortByChecked()
    End If
  End Sub

  ''' <summary>
  ''' Same contract as SetChecked, but regroups selected rows at the top.
  ''' </summary>
  Public Sub SetSelected(ByVal indx As Integer, ByVal bool As Boolean) Implements NAV4_DBAcc.IdispList.SetSelected
    If indx >= 0 AndAlso indx < Me.Count Then
      Me.Item(indx).IsSelected = bool
      SortBySelected()
    End If
  End Sub

  ''' <summary>
  ''' Does the same order-keeping partition as PutChecks2Top, but edits go through the inner Items
  ''' list, which raises no CollectionChanged. Bound controls need an Items.Refresh to show the new
  ''' order.
  ''' </summary>
  Public Sub SortByChecked() Implements NAV4_DBAcc.IdispList.SortByChecked
    Dim chkNdx As Integer = 0
    For srcNdx As Integer = 0 To Me.Items.Count - 1
      If Me.Items(srcNdx).IsChecked() Then
        If chkNdx < srcNdx Then
          Dim holdItem As dispMedProc = Me.Items(srcNdx)
          Me.Items.RemoveAt(srcNdx)
          Me.Items.Insert(chkNdx, holdItem)
        End If
        chkNdx += 1
      End If
    Next
  End Sub

  ''' <summary>
  ''' Sorts rows by the named field, matched without regard to case. A repeat call on the field just
  ''' sorted reverses the order instead of re-sorting, unless noReverse is True. The Static
  ''' lastSorted and lstGT keep the last field and direction between calls on this instance. lstGT
  ''' is True after a fresh ascending sort and flips with each reversal.
  ''' </summary>
  Public Sub SortByField(ByVal fldName As String, Optional ByVal noReverse As Boolean = False) Implements NAV4_DBAcc.IdispList.SortByField
    Static lastSorted As String = ""
    Static lstGT As Boolean = False

    Dim indx, lastNdx As Integer
    Dim sortT As Boolean = False
    Dim vals() As String
    Dim ndxs() As Integer
    Dim newItems As dispMedProcs
    Try
      ' A list of zero or one row needs no sorting; the Finally block still records fldName.
      lastNdx = MyBase.Items.Count - 1 : If lastNdx < 1 Then Exit Sub
      ' Grouping the checked rows disturbs the order, so lastSorted gets a trailing "*" through
      ' Finally. The next request for that field is then not taken as a plain reverse; it goes to
      ' a full sort with sortT set.
      If fldName = "Put_Checks2Top" Then
        Me.PutChecks2Top()
        fldName = lastSorted & "*"
        Exit Sub
      End If
      ' A blank name sorts by IsChecked. Setting lastSorted to a value no case below uses keeps
      ' this call from being treated as a repeat.
      If fldName.Trim.Length = 0 Then
        fldName = "IsChecked"
        lastSorted = "XXX"
      End If
      If fldName = lastSorted AndAlso Not noReverse Then
' Reverses in place: each pass takes the last row and inserts it at lastNdx-indx. Example with
' [a,b,c,d]: d goes to 0, c to 1 and b to 2, giving [d,c,b,a]. It works on MyBase.Items, so no
' change notifications are raised here.
reverseit:
        For indx = lastNdx To 1 Step -1
          Dim holdItem = MyBase.Items(lastNdx)
          MyBase.Items.RemoveAt(lastNdx)
          MyBase.Items.Insert(lastNdx - indx, holdItem)
        Next
        lstGT = Not lstGT
        Exit Sub
      End If
      If fldName = lastSorted.Replace("*", "") Then sortT = True  'this is the already sorted field that just needs reversing.
      ' vals holds one sort key per row. Numbers, times and booleans become fixed-width,
      ' zero-padded strings so that text order matches numeric order; for example Rec_No 7 gives
      ' "007", which sorts before 12 as "012".
      ReDim vals(lastNdx) : ReDim ndxs(lastNdx)
      Select Case fldName.ToUpper()
        Case "ISCHECKED" : For indx = 0 To lastNdx : vals(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me.Items(indx).IsChecked()) : Next
        Case "ISENABLED" : For indx = 0 To lastNdx : vals(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me.Items(indx).IsEnabled()) : Next
        Case "ISSELECTED" : For indx = 0 To lastNdx : vals(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me.Items(indx).IsSelected()) : Next
        Case "TEXT" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).Text : Next
        Case "STUDENT_KEY" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).Student_Key.ToString("000000000") : Next
        Case "REC_KEY" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).Rec_Key.ToString("000000000") : Next
        Case "ISMED" : For indx = 0 To lastNdx : vals(indx) = NAV4_DBAcc.SharedFns.fmtBool4Sort(Me.Items(indx).IsMed) : Next
        Case "REC_NO" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).Rec_No.ToString("000") : Next
        Case "REFERENCENO" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).ReferenceNo.ToString("000000000") : Next
        Case "ADMINTIME" : For indx = 0 To lastNdx : vals(indx) = NAV4_DBAcc.SharedFns.FmtTime(Me.Items(indx).AdminTime).ToString("0000") : Next
        Case "SCHEDTIME" : For indx = 0 To lastNdx : vals(indx) = NAV4_DBAcc.SharedFns.FmtTime(Me.Items(indx).SchedTime).ToString("0000") : Next
        Case "ADMINBY" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).AdminBy : Next
        Case "STUDENTNAME" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).StudentName : Next
        Case "DESCRIP" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).Descrip : Next
        Case "MP_NOTES" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).MP_Notes : Next
        Case "AMTLEFT" : For indx = 0 To lastNdx : vals(indx) = NAV4_DBAcc.SharedFns.ParseDbl(Me.Items(indx).AmtLeft, 0).ToString("0000.000") : Next
        Case "GRADE" : For indx = 0 To lastNdx : vals(indx) = (NAV4_DBAcc.SharedFns.Convert_Grade(Me.Items(indx).Grade) + 3).ToString("00") : Next
        Case "FREQUENCY" : For indx = 0 To lastNdx : vals(indx) = Me.Items(indx).Frequency : Next
        ' An unknown field beeps and leaves the order unchanged. The "Oopsy" marker, checked in
        ' Finally, also leaves lastSorted unchanged.
        Case Else : NAV4_DBAcc.SharedFns.SoundBeep() : fldName = "Oopsy" : Exit Sub


      End Select
      ' Below, ndxs(i) is read as the original position of the row that belongs at sorted position
      ' i.
      NAV4_DBAcc.SharedFns.Sort_strs(vals, ndxs)
      ' Row references are copied to newItems before Clear empties the list. Clear and Add go
      ' through the base collection methods, so bound views are told of the rebuild.
      newItems = New dispMedProcs
      For indx = 0 To lastNdx : newItems.Add(MyBase.Items(ndxs(indx))) : Next
      MyBase.Clear()
      For indx = 0 To lastNdx
        MyBase.Add(newItems(indx))
      Next
      ' Re-sorting the field just sorted after PutChecks2Top keeps the toggle. If the list was
      ' ascending before, it is reversed to descending. Otherwise it stays ascending and lstGT
      ' becomes True.
      If sortT AndAlso Not noReverse AndAlso lstGT Then GoTo reverseit
      lstGT = True
    Catch ex As Exception
    Finally
      ' Runs on each exit, including the early Exit Sub paths and swallowed exceptions, so
      ' lastSorted records the last request other than an unknown field.
      If fldName <> "Oopsy" Then lastSorted = fldName
    End Try
  End Sub

  ''' <summary>
  ''' Same as SortByChecked but keyed on IsSelected, and it likewise raises no CollectionChanged.
  ''' </summary>
  Public Sub SortBySelected() Implements NAV4_DBAcc.IdispList.SortBySelected
    Dim srcNdx As Integer
    Dim chkNdx As Integer = 0
    For srcNdx = 0 To Me.Items.Count - 1
      If Me.Items(srcNdx).IsSelected() Then
        If chkNdx < srcNdx Then
          Dim holdItem As dispMedProc = Me.Items(srcNdx)
          Me.Items.RemoveAt(srcNdx)
          Me.Items.Insert(chkNdx, holdItem)
        End If
        chkNdx = chkNdx + 1
      End If
    Next
  End Sub

#End Region

End Class

''' <summary>
''' Turns a hex colour string into a SolidColorBrush for binding, and gives black for DBNull or an
''' empty string. rgbVals.Hex2Int fills alpha, red, green and blue. CByte throws OverflowException
''' for any component outside 0 to 255. The conversion is one-way: ConvertBack throws
''' NotSupportedException.
''' </summary>
<ValueConversion(GetType(Boolean), GetType(System.Windows.Media.Brush))>
Public Class Hex2ColorConverter
  Implements IValueConverter

  Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
    If IsDBNull(value) OrElse value.ToString.Length = 0 Then Return Brushes.Black
    Dim aBrush As New SolidColorBrush
    Dim r, g, b, a As Integer
    rgbVals.Hex2Int(value.ToString, a, r, g, b)
    aBrush.Color = Color.FromArgb(CByte(a), CByte(r), CByte(g), CByte(b))
    Return aBrush
  End Function

  Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
    Throw New NotSupportedException
  End Function


End Class

#Region "dispImmReq"
''' <summary>
''' One immunization entry for a list or combo. Only the Text, IsEnabled, IsSelected and IsChecked
''' setters raise PropertyChanged. ImmColor, Immunization_Number and Num_Required do not, so a
''' binding won't see changes made to them after display.
''' </summary>
Public Class dispImmReq
  Implements NAV4_DBAcc.IdispRec, INotifyPropertyChanged

#Region "Properties"
#Region "Text"
  Private lclText As String = ""

  ''' <summary>
  ''' The getter reads through ToString and stores the result in lclText, so a derived class that
  ''' overrides ToString decides what Text returns.
  ''' </summary>
  Public Property Text As String Implements NAV4_DBAcc.IdispRec.Text
    Get
      lclText = ToString()
      Return lclText
    End Get
    Set(value As String)
      lclText = value
      NotifyPropertyChanged("Text")
    End Set
  End Property

  Public Overrides Function ToString() As String
    Return lclText
  End Function
#End Region

#Region "IsEnabled"
  ''' <summary>
  ''' Entries start enabled, while selected and checked start False.
  ''' </summary>
  Private lclIsEnabled As Boolean = True

  Public Property IsEnabled As Boolean Implements NAV4_DBAcc.IdispRec.IsEnabled
    Get
      Return lclIsEnabled
    End Get
    Set(value As Boolean)
      lclIsEnabled = value
      NotifyPropertyChanged("IsEnabled")
    End Set
  End Property
#End Region

#Region "IsSelected"
  Private lclIsSelected As Boolean = False

  Public Property IsSelected As Boolean Implements NAV4_DBAcc.IdispRec.IsSelected
    Get
      Return lclIsSelected
    End Get
    Set(value As Boolean)
      lclIsSelected = value
      NotifyPropertyChanged("IsSelected")
    End Set
  End Property

#End Region

#Region "IsChecked"
  Private lclIsChecked As Boolean = False

  Public Property IsChecked As Boolean Implements NAV4_DBAcc.IdispRec.IsChecked
    Get
      Return lclIsChecked
    End Get
    Set(value As Boolean)
      lclIsChecked = value
      NotifyPropertyChanged("IsChecked")
    End Set
  End Property
#End Region

#Region "INotifyPropertyChanged"
  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  Private Sub NotifyPropertyChanged(ByVal info As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
  End Sub
#End Region

#Region "ImmColor"
  ''' <summary>
  ''' Holds brush_Window until the constructor picks a colour.
  ''' </summary>
  Private lclImmColor As SolidColorBrush = brush_Window

  Public Property ImmColor As SolidColorBrush
    Get
      Return lclImmColor
    End Get
    Set(value As SolidColorBrush)
      lclImmColor = value
    End Set
  End Property
#End Region

#Region "Immunization_Number"
  Private lclImmNum As Integer = 0

  Public Property Immunization_Number As Integer
    Get
      Return lclImmNum
    End Get
    Set(value As Integer)
      lclImmNum = value
    End Set
  End Property
#End Region

#Region "Num_Required"
  Private lclNumReqd As Integer = 0

  Public Property Num_Required As Integer
    Get
      Return lclNumReqd
    End Get
    Set(value As Integer)
      lclNumReqd = value
    End Set
  End Property
#End Region

#End Region


#Region "Constructors"
  Sub New()
    'this constructor makes an object for the "<Empty>" entry at the start of the combo list
  End Sub

  ''' <summary>
  ''' A required immunization takes its Series as the number required and the brush_Acceptable
  ''' colour. Other immunizations require 0 and use brush_Window when the code is below 1000, or an
  ''' attenuated brush_Acceptable from 1000 up. Example: a non-required code 1005 gets
  ''' ColorAttenuate(brush_Acceptable).
  ''' </summary>
  Sub New(ByRef imm As NAV4_DBAcc.St_Immun)
    lclText = imm.Immuniz_Name
    lclImmNum = imm.Immuniz_Code
    If imm.Required Then
      lclNumReqd = imm.Series : lclImmColor = brush_Acceptable
    Else
      lclNumReqd = 0
      If imm.Immuniz_Code < 1000 Then
        lclImmColor = brush_Window
      Else
        lclImmColor = ColorAttenuate(brush_Acceptable)
      End If
    End If
  End Sub

#End Region

#Region "Public Methods"
  ''' <summary>
  ''' Matches on the immunization code only and returns the first matching position in imms, or -1
  ''' when there is none.
  ''' </summary>
  Public Overloads Function FindSourceIndex(ByVal imms As NAV4_DBAcc.St_Immunz) As Integer
    For ndx = 0 To imms.Count() - 1
      If imms(ndx).Immuniz_Code = lclImmNum Then Return ndx
    Next
    Return -1
  End Function
#End Region

End Class
#End Region
