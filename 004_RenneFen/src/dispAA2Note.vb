' Wraps one alert note for display in WPF lists. The AlertNote constructor copies the note's
' fields, and the properties expose them, most with PropertyChanged notifications so bound
' controls refresh. Confidentiality is applied on read: Notes and isOpen depend on both
' Confidential and ShowConfidential, which starts False in both constructors. Text is rebuilt from
' ToString on every read, and each colour brush starts as brush_Window. FindSourceIndex maps the
' note back to its position in an AlertGenerals list by Alert_No.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor

Public Class dispAA2Note
    Implements IdispRec 'also see IdispList
    Implements INotifyPropertyChanged

#Region " 3rd party interface for changes to drive color in lv "
    Private lclText As String = ""
    Private lclIsEnabled As Boolean = False
    Private lclIsSelected As Boolean = False
    Private lclIsChecked As Boolean = False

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
            ' Any value given to the setter is replaced here, because the getter always recomputes
            ' lclText from ToString, so Text reads as NurseInitials and the stored date joined by
            ' " - ".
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
    ''' Each notifying setter passes its own property name, so only bindings on that property
    ''' re-read it.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
#End Region

#Region " Members "

    ''' <summary>
    ''' Alert_No, Seq_No and Student_Key raise no PropertyChanged, so bound controls only see
    ''' changes to them after a refresh.
    ''' </summary>
    Public Property Alert_No As Short
        Get
            Return lclAlert_No
        End Get
        Set(value As Short)
            lclAlert_No = value
        End Set
    End Property

    ''' <summary>
    ''' Stays -1 until assigned, for instance by the AlertNote constructor.
    ''' </summary>
    Private lclAlert_No As Short = -1

    Public Property Confidential As Boolean
        Get
            Return lclConfidential
        End Get
        Set(value As Boolean)
            lclConfidential = value
            NotifyPropertyChanged("Confidential")
        End Set
    End Property

    Private lclConfidential As Boolean = False

    ''' <summary>
    ''' The brush properties raise no PropertyChanged, so a changed colour shows only after the
    ''' bound items are refreshed, as the Items.Refresh calls in dispAA2Notes do.
    ''' </summary>
    Public Property Confidential_Clr() As SolidColorBrush
        Get
            Return lclConfidential_Clr
        End Get
        Set(value As SolidColorBrush)
            lclConfidential_Clr = value
        End Set
    End Property

    Private lclConfidential_Clr As SolidColorBrush = brush_Window

    ''' <summary>
    ''' Returns "" for an empty value and for a value that parses as a date on or before 1/3/2000. A
    ''' value for which ParseInt doesn't give -1, a later date, or any other text comes back as
    ''' stored. For example, "03/05/24" is a date after the cutoff and is returned unchanged.
    ''' </summary>
    Public Property DateOfEntry As String
        Get
            If lclDateOfEntry.Length = 0 Then
                Return ""
            End If

            If ParseInt(lclDateOfEntry, -1) <> -1 Then Return lclDateOfEntry

            If IsDate(lclDateOfEntry) Then
                If CDate(lclDateOfEntry) > #1/3/2000# Then Return lclDateOfEntry
                Return ""
            End If

            If Count_Chars(lclDateOfEntry, "/") = 1 Then Return lclDateOfEntry
            If Count_Chars(lclDateOfEntry, "/") = 2 Then
                If lclDateOfEntry.EndsWith("/") = False Then
                    If "/" <> lclDateOfEntry.Substring(lclDateOfEntry.Length - 2, 1) Then
                    End If
                End If
            End If

            Return lclDateOfEntry

        End Get

        Set(value As String)
            ' Trimmed on store, so the getter's checks and PresentationOrder's split on "/" see no
            ' surrounding blanks.
            lclDateOfEntry = value.Trim
            NotifyPropertyChanged("DateOfEntry")
        End Set
    End Property

    Private lclDateOfEntry As String = ""

    Public Property DateOfEntry_Clr() As SolidColorBrush
        Get
            Return lclDateOfEntry_Clr
        End Get
        Set(value As SolidColorBrush)
            lclDateOfEntry_Clr = value
        End Set
    End Property
    Private lclDateOfEntry_Clr As SolidColorBrush = brush_Window

    ''' <summary>
    ''' True when the note is not confidential or confidential notes are being shown, which is the
    ''' same condition under which Notes returns its text.
    ''' </summary>
    Public ReadOnly Property isOpen() As Boolean
        Get
            Return lclShowConfidential OrElse lclConfidential = False
        End Get
    End Property

    Public Property Notes As String
        Get
            ' A confidential note reads as "" until ShowConfidential is set, while lclNotes keeps
            ' the real text.
            If lclConfidential AndAlso Not (lclShowConfidential) Then
                Return ""
            End If
            Return lclNotes
        End Get
        Set(value As String)
            lclNotes = value
            NotifyPropertyChanged("Notes")
        End Set
    End Property

    Private lclNotes As String = ""

    Public Property NurseInitials As String
        Get
            Return lclNurseInitials
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNurseInitials = ""
            Else
                lclNurseInitials = value
            End If
            NotifyPropertyChanged("NurseInitials")
        End Set
    End Property

    Private lclNurseInitials As String = ""

    Public Property NurseInitials_Clr() As SolidColorBrush
        Get
            Return lclNurseInitials_Clr
        End Get
        Set(value As SolidColorBrush)
            lclNurseInitials_Clr = value
        End Set
    End Property
    Private lclNurseInitials_Clr As SolidColorBrush = brush_Window

    Public Property Seq_No As Short
        Get
            Return lclSeq_No
        End Get
        Set(value As Short)
            lclSeq_No = value
        End Set
    End Property

    Private lclSeq_No As Short = -1

    Public Property ShowConfidential As Boolean
        Get
            Return lclShowConfidential
        End Get
        Set(value As Boolean)
            lclShowConfidential = value
            NotifyPropertyChanged("ShowConfidential")
        End Set
    End Property

    Private lclShowConfidential As Boolean = False

    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            lclStudent_Key = value
        End Set
    End Property

    Private lclStudent_Key As Integer = -1

#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fields are set directly rather than through their properties, so no PropertyChanged is
    ''' raised during construction; Student_Key's property raises none either.
    ''' </summary>
    Public Sub New(ByRef alrt As AlertNote)
        With alrt
            Student_Key = .Student_Key
            lclAlert_No = .Alert_No
            lclSeq_No = .Seq_No
            lclShowConfidential = False
            lclConfidential = .Confidential
            lclNurseInitials = .NurseInitials
            ' Stored as text in month/day/two-digit-year form, so 5 March 2024 becomes "03/05/24".
            ' PresentationOrder relies on this three-part layout to sort by date.
            lclDateOfEntry = .DateOfEntry.ToString("MM/dd/yy")
            lclNotes = .Notes
        End With 'alrt
        lclConfidential_Clr = brush_Window
        lclNurseInitials_Clr = brush_Window
        lclDateOfEntry_Clr = brush_Window
    End Sub

    ''' <summary>
    ''' Linear scan that returns the first position in alrts whose Alert_No matches this note's,
    ''' ignoring Seq_No. It returns -1 when nothing matches or the list is empty.
    ''' </summary>
    Public Function FindSourceIndex(ByVal alrts As AlertGenerals) As Integer
        For t As Integer = 0 To alrts.Count - 1
            If alrts(t).Alert_No = lclAlert_No Then Return t
        Next t
        Return -1
    End Function
#End Region

#Region " ToString "
    ''' <summary>
    ''' Also the source of Text, for example "AB - 03/05/24". It uses the stored date rather than
    ''' the filtered DateOfEntry getter.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return lclNurseInitials & " - " & lclDateOfEntry
    End Function
#End Region

End Class
