Imports NAV4_DBAcc

<System.Runtime.InteropServices.ComVisible(False)>
Friend Class clsListParam
    'N.B. I'm not sure this is a good way to handle this, but we will
    '   definitely use it at existing tables in the database.

#Region "Attributes"
    'Properties in this class are kept very simple. Actual
    'assignments to string entries are handled by associated modules in
    'this class. These modules use In/InputString from NAV4_DBAcc.

    Private lclRefNo As Integer         'Reference into Lists_Definitions
    Private lclsection_name As String   'What section in the ini file
    Private lclkey_name As String       'What key name in the ini file/section
    Private lclReadable_Name As String  'Readable name for displays
    Private lclDataType As String       'E.g., must it be uppercase, Yes/No, etc.
    Private lclDescription As String    'What the box contains. Nice to have.
    ''' <summary>
    ''' Setters accept any pair of values, and Low is not checked against High.
    ''' </summary>
    Private lclNumRangeLow As Integer
    Private lclNumRangeHigh As Integer
    ''' <summary>
    ''' Public field. The constructor always creates it, but callers may replace it.
    ''' </summary>
    Public ListItems As Collections.ObjectModel.Collection(Of String)
#End Region

#Region "Constructor"
    Public Sub New()
        'Set variables of our instance to startup values?
        RefNo = 0
        Section_Name = ""
        Key_Name = ""
        Readable_Name = ""
        DataType = "Text"
        Description = ""        'Field size, data type, etc.?
        NumRangeLow = 0
        NumRangeHigh = 0
        ListItems = New Collections.ObjectModel.Collection(Of String)
    End Sub
#End Region

#Region "Properties"
    Public Property RefNo() As Integer
        Get
            Return lclRefNo
        End Get
        Set(ByVal value As Integer)       'Can't use with bound instance
            If IsDBNull(value) Then
                lclRefNo = 0
            Else
                lclRefNo = value
            End If
        End Set
    End Property          'key_id
    Public Property Key_Name() As String
        Get
            Return lclkey_name
        End Get
        Set(ByVal value As String)       'Can't use with bound instance
            If IsDBNull(value) Then
                lclkey_name = ""
            Else
                ' Longer key names are cut without warning. A 40-character name keeps its first 32
                ' characters.
                If value.Length > 32 Then
                    lclkey_name = value.Substring(0, 32)
                Else
                    lclkey_name = value
                End If
            End If
        End Set
    End Property          'key_name
    Public Property Section_Name() As String
        Get
            Return lclsection_name
        End Get
        Set(ByVal value As String)       'Can't use with bound instance
            If IsDBNull(value) Then
                lclsection_name = ""
            Else
                ' Section names keep at most 16 characters, so two names that differ only after
                ' the 16th become equal.
                If value.Length > 16 Then
                    lclsection_name = value.Substring(0, 16)
                Else
                    lclsection_name = value
                End If
            End If
        End Set
    End Property          'section_name
    ''' <summary>
    ''' Readable_Name, DataType and Description have no length limit.
    ''' </summary>
    Public Property Readable_Name() As String
        Get
            Return lclReadable_Name
        End Get
        Set(ByVal value As String)       'Can't use with bound instance
            If IsDBNull(value) Then
                lclReadable_Name = ""
            Else
                lclReadable_Name = value
            End If
        End Set
    End Property          'key_value
    Public Property DataType() As String
        Get
            Return lclDataType
        End Get
        Set(ByVal value As String)       'Can't use with bound instance
            If IsDBNull(value) Then
                lclDataType = ""
            Else
                lclDataType = value
            End If
        End Set
    End Property          'key_value
    Public Property Description() As String
        Get
            Return lclDescription
        End Get
        Set(ByVal value As String)       'Can't use with bound instance
            If IsDBNull(value) Then
                lclDescription = ""
            Else
                lclDescription = value
            End If
        End Set
    End Property          'key_value
    Public Property NumRangeLow() As Integer
        Get
            Return lclNumRangeLow
        End Get
        Set(ByVal value As Integer)       'Can't use with bound instance
            If IsDBNull(value) Then
                lclNumRangeLow = 0
            Else
                lclNumRangeLow = value
            End If
        End Set
    End Property          'key_value
    Public Property NumRangeHigh() As Integer
        Get
            Return lclNumRangeHigh
        End Get
        Set(ByVal value As Integer)       'Can't use with bound instance
            If IsDBNull(value) Then
                lclNumRangeHigh = 0
            Else
                lclNumRangeHigh = value
            End If
        End Set
    End Property          'key_value
#End Region

End Class
