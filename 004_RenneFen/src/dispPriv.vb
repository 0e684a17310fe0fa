' Holds one visit-review entry for display in a bound list. The four flag and text properties from
' IdispRec raise PropertyChanged so WPF bindings refresh, while the detail strings below do not.
' An entry is filled either from a Visit_Review record or left blank through the empty
' constructor. Its displayed Text is always rebuilt from ToString, which joins the date/time and
' the reason.
Imports System.ComponentModel
Imports NAV4_DBAcc

Public Class dispPriv
    Implements IdispRec
    Implements INotifyPropertyChanged

#Region "IdispRec members (also some not in here!"
    ''' <summary>
    ''' Holds the last value set or read through Text, but the Text getter replaces it on every
    ''' read.
    ''' </summary>
    Private lclText As String = ""

    Private lclIsEnabled As Boolean = False
    Private lclIsSelected As Boolean = False
    Private lclIsChecked As Boolean = False

    ''' <summary>
    ''' Raises the event with the property name so bindings on that one property re-read it.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Public Property IsChecked As Boolean Implements IdispRec.IsChecked
        Get
            Return lclIsChecked
        End Get
        Set(ByVal value As Boolean)
            lclIsChecked = value
            NotifyPropertyChanged("IsChecked")
        End Set
    End Property

    Public Property IsEnabled As Boolean Implements IdispRec.IsEnabled
        Get
            Return lclIsEnabled
        End Get
        Set(ByVal value As Boolean)
            lclIsEnabled = value
            NotifyPropertyChanged("IsEnabled")
        End Set
    End Property

    Public Property IsSelected As Boolean Implements IdispRec.IsSelected
        Get
            Return lclIsSelected
        End Get
        Set(ByVal value As Boolean)
            lclIsSelected = value
            NotifyPropertyChanged("IsSelected")
        End Set
    End Property

    Public Property Text As String Implements IdispRec.Text
        'NOTE: logic changed here 5/11/2016 (remove as endless loop triggers ToString() which references .Text)
        Get         'if error thrown then _main_ error message in some other class caught the error 
            ' The stored value is replaced with ToString() on each read, so whatever was assigned
            ' through the setter is not what a later read returns.
            lclText = ToString()
            Return lclText
        End Get
        Set(value As String)
            lclText = value
            NotifyPropertyChanged("Text")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler _
            Implements INotifyPropertyChanged.PropertyChanged
#End Region

    'NOT in an INotifyPropertyChanged class!
    Private lclDateTime As String = ""
    ''' <summary>
    ''' Each detail setter trims its input but raises no PropertyChanged, so a bound control shows a
    ''' new value only after it refreshes itself.
    ''' </summary>
    Public Property DateTime As String
        Get
            Return lclDateTime
        End Get
        Set(value As String)
            lclDateTime = value.Trim
        End Set
    End Property

    Private lclType As String = ""
    Public Property Type As String
        Get
            Return lclType
        End Get
        Set(value As String)
            lclType = value.Trim
        End Set
    End Property

    Private lclNurseInitials As String = ""
    Public Property NurseInitials As String
        Get
            Return lclNurseInitials
        End Get
        Set(value As String)
            lclNurseInitials = value.Trim
        End Set
    End Property

    Private lclForWhom As String = ""
    Public Property ForWhom As String
        Get
            Return lclForWhom
        End Get
        Set(value As String)
            lclForWhom = value.Trim
        End Set
    End Property

    Private lclReason As String = ""
    Public Property Reason As String
        Get
            Return lclReason
        End Get
        Set(value As String)
            lclReason = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' All strings start empty and all flags start False, from the field initializers.
    ''' </summary>
    Sub New()           'to allow creation w/o source (ADD)
        'init'ed above
    End Sub
    ''' <summary>
    ''' Copies the review's fields straight into the backing fields; the record itself is not
    ''' changed.
    ''' </summary>
    Sub New(ByRef dos As Visit_Review)
        With dos
            ' HH is the 24-hour clock, so 14:05 and 02:05 show apart. Fields are set directly
            ' here, so these values skip the Trim done in the setters.
            lclDateTime = .Date_Time.ToString("MM/dd/yy HH:mm")
            lclType = .Review_Action
            lclNurseInitials = .NurseInitials
            lclForWhom = .ForWhom
            lclReason = .Reason
        End With
    End Sub

    ''' <summary>
    ''' Returns the formatted date/time, then ": ", then the reason, and this string is what Text
    ''' returns.
    ''' </summary>
    Public Overrides Function ToString() As String          'for CollectionList.ToString()
        Return lclDateTime & ": " & lclReason
    End Function
End Class
