' A single display row holding a text, flags for checked, enabled and selected, and separate left
' and right checked flags. IsChecked, IsEnabled, IsSelected and Text raise PropertyChanged with
' their own name on every set, even when the value is unchanged, so bound WPF controls update.
' CheckedLeft and CheckedRight raise nothing, so a bound control is not told when they change.
' Constructors write the fields directly and raise no events.
Imports System.ComponentModel

Public Class dispSpinal
    Implements NAV4_DBAcc.IdispRec, INotifyPropertyChanged

#Region "Properties"
    Private lclText As String = ""
    Private lclIsEnabled As Boolean = False, lclIsSelected As Boolean = False, lclIsChecked As Boolean = False
    Private lclCheckedLeft As Boolean = False, lclCheckedRight As Boolean = False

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
            Return lclText
        End Get
        Set(value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property

    Public Property CheckedLeft As Boolean
        Get
            Return lclCheckedLeft
        End Get
        Set(value As Boolean)
            lclCheckedLeft = value
        End Set
    End Property

    Public Property CheckedRight As Boolean
        Get
            Return lclCheckedRight
        End Get
        Set(value As Boolean)
            lclCheckedRight = value
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name passed must match the property name exactly for bindings to pick up the change.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New(ByVal txt As String)
        lclText = txt
    End Sub

    ''' <summary>
    ''' Sets the text and both side flags; the checked, enabled and selected flags start False.
    ''' </summary>
    Public Sub New(ByVal txt As String, ByVal chkdLeft As Boolean, ByVal chkdRight As Boolean)
        lclText = txt : lclCheckedLeft = chkdLeft : lclCheckedRight = chkdRight
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns Text, so a ComboBox or ListView without an item template shows the row's text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Text
    End Function

#End Region

End Class
