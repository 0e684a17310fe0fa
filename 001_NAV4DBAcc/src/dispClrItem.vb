Imports System.Collections
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Imports System.ComponentModel

''' <summary>
''' Holds one display row for WPF lists: text, an integer key, a string tag, three flags and a
''' foreground brush. ToString supplies the shown text. Only ForeColor raises PropertyChanged, so a
''' bound control sees colour changes at once. Changes to the flags or text show only after the
''' owning list refreshes its control, as dispClrList does after bulk changes.
''' </summary>
Public Class dispClrItem
    Implements IdispRec, INotifyPropertyChanged ' ideas from stack 
    ''' <summary>
    ''' Backing fields for the IdispRec members; their setters raise no change notification.
    ''' </summary>
    Private lclText As String
    Private lclIsEnabled As Boolean
    Private lclIsSelected As Boolean
    Private lclIsChecked As Boolean
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The four constructors differ only in the text, key and initial selection they accept; every
    ''' other field starts empty, False or black. Key is -1 unless a key is passed.
    ''' </summary>
    Sub New()
        lclText = ""
        lclIsEnabled = False
        lclIsSelected = False
        lclIsChecked = False
        lclKey = -1
        lclTag = ""
        lclForeColor = Brushes.Black
    End Sub
    Sub New(txt As String)
        lclText = txt
        lclIsEnabled = False
        lclIsSelected = False
        lclIsChecked = False
        lclKey = -1
        lclTag = ""
        lclForeColor = Brushes.Black
    End Sub
    Sub New(ky As Integer, txt As String)
        lclText = txt
        lclIsEnabled = False
        lclIsSelected = False
        lclIsChecked = False
        lclKey = ky
        lclTag = ""
        lclForeColor = Brushes.Black
    End Sub
    ''' <summary>
    ''' Lets a row start out selected, for example when rebuilding a list that keeps an earlier
    ''' choice.
    ''' </summary>
    Sub New(ky As Integer, txt As String, slctd As Boolean)
        lclText = txt
        lclIsEnabled = False
        lclIsSelected = slctd
        lclIsChecked = False
        lclKey = ky
        lclTag = ""
        lclForeColor = Brushes.Black
    End Sub

    ''' <summary>
    ''' A control without an item template shows ToString, so the row displays its Text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Text
    End Function
    Public Property IsChecked As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(value As Boolean)
            lclIsChecked = value
        End Set
    End Property
    Public Property IsEnabled As Boolean Implements IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(value As Boolean)
            lclIsEnabled = value
        End Set
    End Property
    Public Property IsSelected As Boolean Implements IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(value As Boolean)
            lclIsSelected = value
        End Set
    End Property
    Public Property Text As String Implements IdispRec.Text
        Get
            Return lclText
        End Get
        Set(value As String)
            lclText = value
        End Set
    End Property
    ''' <summary>
    ''' Raises PropertyChanged with the given property name, and only ForeColor calls it. Any
    ''' listener then re-reads that property.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
    Private lclForeColor As SolidColorBrush
    ''' <summary>
    ''' The brush a template can bind to Foreground. Assigning it notifies listeners even when the
    ''' same brush is set again.
    ''' </summary>
    Public Property ForeColor As SolidColorBrush
        Get
            Return lclForeColor
        End Get
        Set(value As SolidColorBrush)
            lclForeColor = value
            NotifyPropertyChanged("ForeColor")
        End Set
    End Property
    ''' <summary>
    ''' The caller's identifier for the row, which dispClrList.Get_IndexByKey searches by. Duplicate
    ''' keys are allowed, and the search finds the first.
    ''' </summary>
    Private lclKey As Integer
    Public Property Key As Integer
        Get
            Return lclKey
        End Get
        Set(value As Integer)
            lclKey = value
        End Set
    End Property
    Private lclTag As String
    Public Property Tag As String
        Get
            Return lclTag
        End Get
        Set(value As String)
            lclTag = value
        End Set
    End Property
End Class
