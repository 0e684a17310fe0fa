' Holds one typed link made of an Acc_DB.NN_Type, up to two integer codes and a text. The
' constructors and property setters fill these four fields. A code of -1 marks a code that is not
' set.
Option Strict On
Option Explicit On


Public Class NNLink
    ''' <summary>
    ''' A new object starts with nn_Complaint as its type and an empty text.
    ''' </summary>
    Private lclType As Acc_DB.NN_Type = Acc_DB.NN_Type.nn_Complaint
    ''' <summary>
    ''' Both codes start at -1, the "not set" value that every constructor path keeps for a code it
    ''' is not given.
    ''' </summary>
    Private lclCode1 As Integer = -1
    Private lclCode2 As Integer = -1
    Private lclText As String = ""
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Builds a link with one code; Code2 is reset to -1 so it reads as not set.
    ''' </summary>
    Public Sub New(typ As Acc_DB.NN_Type, cod1 As Integer, txt As String)
        lclType = typ
        lclCode1 = cod1
        lclCode2 = -1
        lclText = txt
    End Sub
    ''' <summary>
    ''' Builds a link that carries both codes.
    ''' </summary>
    Public Sub New(typ As Acc_DB.NN_Type, cod1 As Integer, cod2 As Integer, txt As String)
        lclType = typ
        lclCode1 = cod1
        lclCode2 = cod2
        lclText = txt
    End Sub
    Public Property Code1 As Integer
        Get
            Return lclCode1
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclCode1 = -1
                Return
            End If
            lclCode1 = value
        End Set
    End Property
    Public Property Code2 As Integer
        Get
            Return lclCode2
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclCode2 = -1
                Return
            End If
            lclCode2 = value
        End Set
    End Property

    Public Property Text As String
        Get
            Return lclText
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclText = ""
                Return
            End If
            lclText = value
        End Set
    End Property
    Public Property Type As Acc_DB.NN_Type
        Get
            Return lclType
        End Get
        Set(value As Acc_DB.NN_Type)
            If IsDBNull(value) Then
                lclType = Acc_DB.NN_Type.nn_Complaint
                Return
            End If
            lclType = value
        End Set
    End Property
End Class
