' Wraps one procedure record for list display, with check, enable, select and text values whose
' setters raise PropertyChanged so bound controls can update. A row is built either empty, with a
' black brush and normal weight, or from a Procedure, copying its keys and looking up the name by
' Proc_No. ToString returns that name, and the Text getter rebuilds its value from ToString.
' FindSourceIndex maps the row back to its position in a Procedures or AlertGenerals list.
Imports NAV4_DBAcc.SharedFns

Public Class dispProc
    Implements NAV4_DBAcc.IdispRec
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "General Display Fields"     'Fields used in Lists Displays
    Private lclText As String = ""
    Private lclIsEnabled As Boolean = False
    Private lclIsSelected As Boolean = False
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

    Public Property Text As String Implements NAV4_DBAcc.IdispRec.Text
        Get
            ' Each read overwrites the stored text with ToString, which is Proc_Name, so a value
            ' assigned through the setter is not what the getter returns; the setter still raises
            ' PropertyChanged.
            lclText = ToString()
            Return lclText
        End Get
        Set(value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property

    'Adding an OnPropertyChanged Function
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler _
                                Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with the given property name; each setter in this region passes its
    ''' own name.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
    End Sub

#End Region

    Private lclFldColor As System.Windows.Media.SolidColorBrush
    Private lclFontWt As String

    ''' <summary>
    ''' Plain storage with no change notification, so a bound view sees a new brush only when it
    ''' rereads the value.
    ''' </summary>
    Public Property FldColor As System.Windows.Media.SolidColorBrush     'Place Holder for Coloring the Field Name
        Get
            Return lclFldColor
        End Get
        Set(value As System.Windows.Media.SolidColorBrush)
            lclFldColor = value
        End Set
    End Property

    Public Property FontWt As String    'Use to Bold a Field Name
        Get
            Return lclFontWt
        End Get
        Set(value As String)
            lclFontWt = value
        End Set
    End Property

#Region "Processs Specific Fields"

    ''' <summary>
    ''' Keys start at -1 and the name starts empty until they are assigned; the properties below
    ''' raise no change notification.
    ''' </summary>
    Private lclStudent_Key As Integer = -1
    Private lclProc_No As Short = -1
    Private lclSeq_No As Integer = -1
    Private lclProc_Name As String = ""

    Public Property Proc_Name() As String
        Get
            Proc_Name = lclProc_Name
        End Get
        Set(value As String)
            lclProc_Name = value
        End Set
    End Property

    Public Property Proc_No() As Short
        Get
            Proc_No = lclProc_No
        End Get
        Set(value As Short)
            lclProc_No = value
        End Set
    End Property

    Public Property Seq_No() As Integer
        Get
            Seq_No = lclSeq_No
        End Get
        Set(value As Integer)
            lclSeq_No = value
        End Set
    End Property

    Public Property Student_Key() As Integer
        Get
            Student_Key = lclStudent_Key
        End Get
        Set(value As Integer)
            lclStudent_Key = value
        End Set
    End Property
#End Region

    Sub New()
        'General Fields
        FldColor = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black)
        FontWt = "Normal"
    End Sub

    ''' <summary>
    ''' Copies the keys from the Procedure and resolves the display name from Proc_No. FldColor is
    ''' not assigned here, so it stays Nothing unless it is set later.
    ''' </summary>
    Public Sub New(ByRef proc As NAV4_DBAcc.Procedure)
        With proc
            Student_Key = .Student_Key
            Proc_No = .Proc_No
            Seq_No = .Seq_No
            Proc_Name = Get_Proc_Name(.Proc_No)
            FontWt = "Normal"
        End With
    End Sub

    ''' <summary>
    ''' Returns the first position in procs whose Proc_No equals this row's, or -1 when none does or
    ''' the list is empty.
    ''' </summary>
    Public Function FindSourceIndex(ByVal procs As NAV4_DBAcc.Procedures) As Integer
        For i1 As Integer = 0 To procs.Count - 1
            If procs(i1).Proc_No = Proc_No Then Return i1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Compares each alert's Alert_No against this row's Proc_No and returns the first matching
    ''' position, or -1.
    ''' </summary>
    Public Function FindSourceIndex(ByVal alrts As NAV4_DBAcc.AlertGenerals) As Integer
        For i1 As Integer = 0 To alrts.Count - 1
            If alrts(i1).Alert_No = Proc_No Then Return i1
        Next
        Return -1
    End Function

    Public Overrides Function ToString() As String
        'Field Display Default Program
        Return lclProc_Name
    End Function
End Class
