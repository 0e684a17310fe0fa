' Builds display lists for a student's screenings and a single display record tied to a
' StudentInfo or VisitDtl instance by a key. dispScrnRecs is filled with the screenings of one
' type and gives IdispList helpers for selection, enabling and checks. Its column sort keeps
' per-instance static state, so calling it again on the same field reverses the list instead of
' sorting it again. dispStudRec raises PropertyChanged from its flag and text setters so bound
' controls update. Option Compare Text makes every = and <> string test below case-insensitive,
' including field names and screening types.
Option Compare Text
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor.NAV4_RptFuncs
Imports WpfErrorHandler

Public Class dispScrnRecs : Inherits ObservableCollection(Of dispScrnRec) : Implements IdispList
   Sub New()
      MyBase.New
   End Sub

   ''' <summary>
   ''' Adds one record for each entry in stud.Screenz whose Screening_Type equals typ, ignoring
   ''' case, and keeps their source order; if nothing matches, the collection is empty.
   ''' </summary>
   Sub New(ByRef stud As Student, typ As String)
      MyBase.New
      For d As Int32 = 0 To stud.Screenz.Count - 1
         If stud.Screenz(d).Screening_Type = typ Then
            Add(New dispScrnRec(stud, stud.Screenz(d)))
         End If
      Next
   End Sub

   Function FindIndex(scrnType As String, scrnMeasure As String, scrnDate As String) As Integer
      ' Stored dates may carry a "*" marker, so it is stripped from both sides before comparing;
      ' type and measure must also match, ignoring case. Returns the first match or -1.
      scrnDate = scrnDate.Replace("*", "") ' in case it has been marked as dirty
      For d As Int32 = 0 To Count - 1
         With Me(d)
            If .Screening_Type = scrnType AndAlso .Screening_Measure = scrnMeasure AndAlso
                  .Screening_Date.Replace("*", "") = scrnDate Then
               Return d
            End If
         End With
      Next
      Return -1
   End Function

   ''' <summary>
   ''' The getter is True for an empty collection. The setter refreshes the combo box's items
   ''' because the records alone don't make the control redraw.
   ''' </summary>
   Property AllEnabled(cbo As ComboBox) As Boolean
      Get
         For d As Int32 = 0 To Count() - 1
            If Not Me(d).IsEnabled Then Return False
         Next
         Return True
      End Get
      Set(value As Boolean)
         For d As Int32 = 0 To Count() - 1
            Me(d).IsEnabled = value
         Next
         cbo.Items.Refresh()
      End Set
   End Property

   Property AllEnabled(lv As ListView) As Boolean
      Get
         For d As Int32 = 0 To Count() - 1
            If Not Me(d).IsEnabled Then Return False
         Next
         Return True
      End Get
      Set(value As Boolean)
         For d As Int32 = 0 To Count() - 1
            Me(d).IsEnabled = value
         Next
         lv.Items.Refresh()
      End Set
   End Property

   Function Count() As Integer Implements IdispList.Count
      Return MyBase.Count
   End Function

   ''' <summary>
   ''' Counts records with IsSelected set; it returns 0 on an empty list.
   ''' </summary>
   Function CountSelected() As Integer Implements IdispList.CountSelected
      Dim sum As Integer = 0
      For d As Int32 = 0 To Count() - 1
         If Me(d).IsSelected Then sum += 1
      Next
      Return sum
   End Function

   Sub deSelectAll() Implements IdispList.deSelectAll
      For d As Int32 = 0 To Count() - 1
         Me(d).IsSelected = False
      Next
   End Sub

   Sub deSelectAll(cbo As ComboBox) Implements IdispList.deSelectAll
      For d As Int32 = 0 To Count() - 1
         Me(d).IsSelected = False
      Next
      cbo.Items.Refresh()
   End Sub

   Sub deSelectAll(lv As ListView) Implements IdispList.deSelectAll
      For d As Int32 = 0 To Count() - 1
         Me(d).IsSelected = False
      Next
      lv.Items.Refresh()
   End Sub

   Function FirstSelectedIndex() As Integer Implements IdispList.FirstSelectedIndex
      For d As Int32 = 0 To Count() - 1
         If Me(d).IsSelected Then Return d
      Next
      Return -1
   End Function

   Function Get_Index(txt As String) As Integer Implements IdispList.Get_Index
      ' Only the search text is trimmed, so an item whose Text has surrounding spaces will not
      ' match. The comparison ignores case and returns -1 when nothing matches.
      txt = txt.Trim
      For d As Int32 = 0 To Count() - 1
         If String.Compare(txt, Me(d).Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then Return d
      Next
      Return -1
   End Function

   ''' <summary>
   ''' Moves checked items to the front and keeps their relative order. Removing at d and inserting
   ''' at ins shifts ins..d-1 right by one, so d+1 is still the next unvisited item. Example: [A,
   ''' b✓, C, d✓] becomes [b, A, C, d] and then [b, d, A, C].
   ''' </summary>
   Sub PutChecks2Top() Implements IdispList.PutChecks2Top
      Dim ins As Int32 = 0
      For d As Int32 = 0 To Count() - 1
         If Me(d).IsChecked Then
            If d > ins Then
               Dim ins2 As dispScrnRec = Me(d)
               RemoveAt(d)
               Insert(ins, ins2)
            End If
            ins += 1
         End If
      Next
   End Sub

   Sub SetChecked(indx As Int32, bool As Boolean) Implements IdispList.SetChecked
   End Sub

   Sub SetSelected(indx As Int32, bool As Boolean) Implements IdispList.SetSelected
   End Sub

   Sub SortByChecked() Implements IdispList.SortByChecked
   End Sub

   Sub SortByField(fldName As String, Optional noReverse As Boolean = False) Implements IdispList.SortByField
      ' These static locals belong to each instance and persist between calls. They record the
      ' last field sorted and whether the last operation reversed the list.
      Static prevFld As String = ""
      Static prevReverse As Boolean = False
      Dim reverse As Boolean = False
      Try
         Dim max As Int32 = Items.Count - 1
         ' A list of zero or one item is left untouched, but Finally still records fldName as
         ' prevFld.
         If max < 1 Then Exit Sub
         If fldName = "Put_Checks2Top" Then
            ' Appending "*" to prevFld makes the next call on that field fail the exact-match test
            ' below. That call then re-sorts with reverse set, rather than only flipping the
            ' now-regrouped list.
            PutChecks2Top() : fldName = prevFld & "*" : Exit Sub
         End If
         ' A blank name sorts by IsChecked. The "XXX" sentinel keeps the reverse test from
         ' matching, and Finally then replaces it with "IsChecked".
         If fldName.Trim.Length = 0 Then fldName = "IsChecked" : prevFld = "XXX"
         If fldName = prevFld AndAlso Not noReverse Then
ReExchange:
            ' Reverses the list in place. With A B C (max 2): d=2 moves C to 0, giving C A B, then
            ' d=1 moves B to 1, giving C B A. Working on Items edits the underlying list directly,
            ' so these moves raise no CollectionChanged events.
            For d As Int32 = max To 1 Step -1
               With Me.Items
                  Dim temp As dispScrnRec = .Item(max)
                  .RemoveAt(max)
                  .Insert(max - d, temp)
               End With
            Next
            prevReverse = Not prevReverse
            Exit Sub
         Else
            If fldName = prevFld.Replace("*", "") Then reverse = True
            ' Each record's chosen field becomes a string key. Sort_strs gets the keys and fills
            ' indexes, and the items are rebuilt in that index order.
            Dim fldVals(max) As String
            Dim indexes(max) As Int32
            Select Case fldName.ToUpper
               Case "ISCHECKED" : For d As Int32 = 0 To max : fldVals(d) = fmtBool4Sort(Me(d).IsChecked) : Next
               Case "ISENABLED" : For d As Int32 = 0 To max : fldVals(d) = fmtBool4Sort(Me(d).IsEnabled) : Next
               Case "ISSELECTED" : For d As Int32 = 0 To max : fldVals(d) = fmtBool4Sort(Me(d).IsSelected) : Next
               Case "TEXT" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Text : Next

               ' Keys are zero-padded to nine digits so text order matches numeric order; for
               ' example, 42 becomes "000000042".
               Case "STUDENT_KEY" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Student_Key.ToString("000000000") : Next
               Case "SCREENING_TYPE" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Screening_Type : Next
               Case "SCREENING_DATE" : For d As Int32 = 0 To max : fldVals(d) = fmtDate4Sort(Me(d).Screening_Date) : Next
               Case "SCREENING_MEASURE" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Screening_Measure : Next
               Case "SCREENING_VALUE" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Screening_Value : Next
               Case "COMPLETED" : For d As Int32 = 0 To max : fldVals(d) = fmtBool4Sort(Me(d).Completed) : Next
               Case "NOTES" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Notes : Next
               Case "RESULT" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Result : Next
               Case "EXTRAINFO" : For d As Int32 = 0 To max : fldVals(d) = Me(d).ExtraInfo : Next
               Case "COLUMN1" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Column1 : Next
               Case "COLUMN2" : For d As Int32 = 0 To max : fldVals(d) = Me(d).Column2 : Next
               ' An unknown field beeps and sets the "Oopsy" marker, so Finally leaves prevFld
               ' unchanged.
               Case Else : SoundBeep() : fldName = "Oopsy" : Exit Sub
            End Select
            Sort_strs(fldVals, indexes)
            ' Items are copied into a temporary list first because Me(indexes(d)) must be read
            ' before Clear empties the collection.
            With New dispScrnRecs
               For d As Int32 = 0 To max : .Add(Me(indexes(d))) : Next
               Clear()
               For d As Int32 = 0 To max : Add(.Item(d)) : Next
            End With
            ' A re-sort after Put_Checks2Top restores the reversed direction when the last state
            ' was reversed. Jumping to ReExchange flips the list and toggles prevReverse.
            If reverse AndAlso Not noReverse AndAlso prevReverse Then GoTo ReExchange
            prevReverse = True
            Exit Sub
         End If
      Catch ex As Exception
      Finally
         If Not fldName = "Oopsy" Then prevFld = fldName
      End Try
   End Sub

   Sub SortBySelected() Implements IdispList.SortBySelected
   End Sub
End Class 'dispScrnRecs

Public Class dispStudRec : Implements IdispRec, INotifyPropertyChanged
   Private lclText As String
   Private lclIsEnabled As Boolean
   Private lclIsSelected As Boolean
   Private lclIsChecked As Boolean
   Private lclFormInstanceSI As StudentInfo = Nothing
   Private lclFormInstanceVD As VisitDtl = Nothing
   Private lclRecordKey As String = ""
   Private lclStartTime As Date = Now

   Property IsChecked() As Boolean Implements IdispRec.IsChecked
      Get
         Return lclIsChecked
      End Get
      Set(value As Boolean)
         lclIsChecked = value
         NotifyPropertyChanged("IsChecked")
      End Set
   End Property

   Property IsEnabled() As Boolean Implements IdispRec.IsEnabled
      Get
         Return lclIsEnabled
      End Get
      Set(value As Boolean)
         lclIsEnabled = value
         NotifyPropertyChanged("IsEnabled")
      End Set
   End Property

   Property IsSelected() As Boolean Implements IdispRec.IsSelected
      Get
         Return lclIsSelected
      End Get
      Set(value As Boolean)
         lclIsSelected = value
         NotifyPropertyChanged("IsSelected")
      End Set
   End Property

   ''' <summary>
   ''' The getter returns ToString(), which here is lclText, so a subclass overriding ToString
   ''' changes what Text reports.
   ''' </summary>
   Property Text() As String Implements IdispRec.Text
      Get
         lclText = ToString()
         Return lclText
      End Get
      Set(value As String)
         lclText = value
         NotifyPropertyChanged("Text")
      End Set
   End Property

   Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

   ''' <summary>
   ''' RaiseEvent does nothing when no handler is attached.
   ''' </summary>
   Private Sub NotifyPropertyChanged(info As String)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
   End Sub

   Sub New()
      ' Assigning Nothing to a Boolean stores False, so every flag starts cleared and Text reads
      ' "[UnInitialized]".
      lclText = "[UnInitialized]" : lclIsEnabled = Nothing : lclIsSelected = Nothing : lclIsChecked = Nothing
      lclFormInstanceSI = Nothing : lclFormInstanceVD = Nothing : lclRecordKey = ""
   End Sub

   Sub New(frm As StudentInfo, recKey As String)
      lclText = "[UnInitialized]" : lclIsEnabled = Nothing : lclIsSelected = Nothing : lclIsChecked = Nothing
      ' Each form-based constructor sets only one of the two instance fields and leaves the other
      ' Nothing. The key is written to the field directly, skipping the blank-key substitution
      ' done in RecordKey.
      lclFormInstanceSI = frm : lclRecordKey = recKey
   End Sub

   Sub New(frm As StudentInfo, recKey As String, txt As String)
      lclText = txt : lclIsEnabled = Nothing : lclIsSelected = Nothing : lclIsChecked = Nothing
      lclFormInstanceSI = frm : lclRecordKey = recKey
   End Sub

   Sub New(frm As VisitDtl, recKey As String)
      lclText = "[UnInitialized]" : lclIsEnabled = Nothing : lclIsSelected = Nothing : lclIsChecked = Nothing
      lclFormInstanceVD = frm : lclRecordKey = recKey
   End Sub

   Sub New(frm As VisitDtl, recKey As String, txt As String)
      lclText = txt : lclIsEnabled = Nothing : lclIsSelected = Nothing : lclIsChecked = Nothing
      lclFormInstanceVD = frm : lclRecordKey = recKey
   End Sub

   Property FormInstanceSI() As StudentInfo
      Get
         Return lclFormInstanceSI
      End Get
      Set(value As StudentInfo)
         lclFormInstanceSI = value
      End Set
   End Property

   Property FormInstanceVD() As VisitDtl
      Get
         Return lclFormInstanceVD
      End Get
      Set(value As VisitDtl)
         lclFormInstanceVD = value
      End Set
   End Property

   Property RecordKey() As String
      Get
         Return lclRecordKey
      End Get
      Set(value As String)
         ' A blank or all-space key is stored as "[Unspecified]". No change notification is raised
         ' here, nor for the form or StartTime properties.
         If value.Trim.Length = 0 Then value = "[Unspecified]"
         lclRecordKey = value
      End Set
   End Property

   Property StartTime() As Date
      Get
         Return lclStartTime
      End Get
      Set(value As Date)
         lclStartTime = value
      End Set
   End Property

   Public Overrides Function ToString() As String
      Return lclText
   End Function
End Class 'dispStudRec
