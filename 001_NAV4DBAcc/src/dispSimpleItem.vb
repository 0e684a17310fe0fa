''' <summary>
''' Holds one display row for lists that need no colour or change notification: text, an integer
''' key, a string tag and the checked, enabled and selected flags of IdispRec. ToString returns
''' Text, so controls without a template show it. Containers must refresh their control themselves
''' after changes.
''' </summary>
Public Class dispSimpleItem
    Implements IdispRec

    Private lclText As String
    Private lclIsEnabled As Boolean
    Private lclIsSelected As Boolean
    Private lclIsChecked As Boolean

    ''' <summary>
    ''' Every constructor starts with empty text and tag, all flags False and key -1 unless values
    ''' are given.
    ''' </summary>
    Sub New()
        lclText = ""
        lclIsEnabled = False
        lclIsSelected = False
        lclIsChecked = False
        lclKey = -1
        lclTag = ""
    End Sub
    Sub New(txt As String)
        lclText = txt
        lclIsEnabled = False
        lclIsSelected = False
        lclIsChecked = False
        lclKey = -1
        lclTag = ""
    End Sub
    Sub New(ky As Integer, txt As String)
        lclText = txt
        lclIsEnabled = False
        lclIsSelected = False
        lclIsChecked = False
        lclKey = ky
        lclTag = ""
    End Sub
    ''' <summary>
    ''' Lets a row start out selected, for rebuilding a list that keeps a prior choice.
    ''' </summary>
    Sub New(ky As Integer, txt As String, slctd As Boolean)
        lclText = txt
        lclIsEnabled = False
        lclIsSelected = slctd
        lclIsChecked = False
        lclKey = ky
        lclTag = ""
    End Sub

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
    ''' The caller's identifier for the row; the class does not check that keys are unique, and -1
    ''' is the default.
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
