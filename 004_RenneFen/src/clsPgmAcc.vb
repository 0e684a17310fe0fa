' Holds one key and its access level, with the AccLevel setter keeping the level to 0, 1 or 2. The
' constructors default the level to 0 and the key to empty.
Option Compare Text
Option Explicit On
Option Infer On
Option Strict On

<System.Runtime.InteropServices.ComVisible(False)>
Friend Class clsPgmAcc

    Private lclPgmKey As String
    Private lclAccLevel As Integer

    Public Sub New()
        Me.AccLevel = 0
        Me.PgmKey = ""
    End Sub

    Public Sub New(ByVal ky As String)
        Me.AccLevel = 0
        Me.PgmKey = ky
    End Sub

    Public Sub New(ByVal ky As String, ByVal lvl As Integer)
        Me.AccLevel = lvl
        Me.PgmKey = ky
    End Sub

    ''' <summary>
    ''' An out-of-range level becomes 0 rather than the nearest bound, so both 3 and -1 store 0.
    ''' </summary>
    Public Property AccLevel() As Integer
        Get
            Return lclAccLevel
        End Get
        Set(ByVal NewVal As Integer)
            If IsDBNull(NewVal) Then
                lclAccLevel = 0
            Else
                If NewVal < 0 OrElse NewVal > 2 Then
                    lclAccLevel = 0
                Else
                    lclAccLevel = NewVal
                End If
            End If
        End Set
    End Property

    Public Property PgmKey() As String
        Get
            Return lclPgmKey
        End Get
        Set(ByVal NewVal As String)
            If IsDBNull(NewVal) Then
                lclPgmKey = ""
            Else
                lclPgmKey = NewVal
            End If
        End Set
    End Property


End Class
