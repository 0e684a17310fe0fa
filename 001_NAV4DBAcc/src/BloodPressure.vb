' Holds one row of a blood pressure table: a gender, an age, a BP percentile, a reading type "S"
' or "D", and seven mmHg values in columns Ht05 through Ht95. Each property setter checks its
' value against a fixed set or range. On a bad value it throws an ArgumentException naming the
' property, and the stored value stays as it was. No setter looks at another field, so properties
' can be assigned in any order. Option Compare Text makes every string check in the file ignore
' case.
Option Compare Text

Public Class BloodPressure
    ''' <summary>
    ''' These starting values are ones the setters would reject, so until a property is assigned its
    ''' getter returns this default (a single quote for Gender, empty for Type, 0 for the integers).
    ''' </summary>
    Private lcl_Gender As String = "'"
    Private lcl_Age As Integer = 0
    Private lcl_BP_Percentile As Integer = 0
    Private lcl_Type As String = ""
    Private lcl_mmHg_Ht05 As Integer = 0
    Private lcl_mmHg_Ht10 As Integer = 0
    Private lcl_mmHg_Ht25 As Integer = 0
    Private lcl_mmHg_Ht50 As Integer = 0
    Private lcl_mmHg_Ht75 As Integer = 0
    Private lcl_mmHg_Ht90 As Integer = 0
    Private lcl_mmHg_Ht95 As Integer = 0

    Public Property Age As Integer
        Get
            Return lcl_Age
        End Get
        Set(value As Integer)
            ' Both bounds are inclusive: 3 and 17 are stored, while 2 or 18 throws and lcl_Age
            ' keeps its previous value.
            If value >= 3 AndAlso value <= 17 Then
                lcl_Age = value
            Else
                Throw New ArgumentException("Invalid 'Age'")
            End If
        End Set
    End Property

    Public Property BP_Percentile As Integer
        Get
            Return lcl_BP_Percentile
        End Get
        Set(value As Integer)
            ' Only these four values are accepted, so 75 throws; the plain Or evaluates all four
            ' comparisons, which has no side effects here.
            If value = 50 Or value = 90 Or value = 95 Or value = 99 Then
                lcl_BP_Percentile = value
            Else
                Throw New ArgumentException("Invalid 'BP_Percentile'")
            End If
        End Set
    End Property

    Public Property Gender As String
        Get
            Return lcl_Gender
        End Get
        Set(value As String)
            ' Under Option Compare Text, "m" or "f" also pass, and the value is stored in the case
            ' the caller gave, so the getter can return lowercase.
            If value = "M" OrElse value = "F" Then
                lcl_Gender = value
            Else
                Throw New ArgumentException("Invalid 'Gender'")
            End If
        End Set
    End Property

    Public Property Type As String
        Get
            Return lcl_Type
        End Get
        Set(value As String)
            ' The same case-insensitive match applies, so "s" or "d" pass and are kept as given.
            If value = "S" OrElse value = "D" Then
                lcl_Type = value
            Else
                Throw New ArgumentException("Invalid 'Type'")
            End If
        End Set
    End Property

    Public Property mmHg_Ht05 As Integer
        Get
            Return lcl_mmHg_Ht05
        End Get
        Set(value As Integer)
            ' The inclusive range 40 to 170 is the same for all seven mmHg columns; 39 or 171
            ' throws.
            If value >= 40 AndAlso value <= 170 Then
                lcl_mmHg_Ht05 = value
            Else
                Throw New ArgumentException("Invalid 'mmHg_Ht05'")
            End If
        End Set
    End Property

    Public Property mmHg_Ht10 As Integer
        Get
            Return lcl_mmHg_Ht10
        End Get
        Set(value As Integer)
            If value >= 40 AndAlso value <= 170 Then
                lcl_mmHg_Ht10 = value
            Else
                Throw New ArgumentException("Invalid 'mmHg_Ht10'")
            End If
        End Set
    End Property

    Public Property mmHg_Ht25 As Integer
        Get
            Return lcl_mmHg_Ht25
        End Get
        Set(value As Integer)
            If value >= 40 AndAlso value <= 170 Then
                lcl_mmHg_Ht25 = value
            Else
                Throw New ArgumentException("Invalid 'mmHg_Ht25'")
            End If
        End Set
    End Property

    Public Property mmHg_Ht50 As Integer
        Get
            Return lcl_mmHg_Ht50
        End Get
        Set(value As Integer)
            If value >= 40 AndAlso value <= 170 Then
                lcl_mmHg_Ht50 = value
            Else
                Throw New ArgumentException("Invalid 'mmHg_Ht50'")
            End If
        End Set
    End Property

    Public Property mmHg_Ht75 As Integer
        Get
            Return lcl_mmHg_Ht75
        End Get
        Set(value As Integer)
            If value >= 40 AndAlso value <= 170 Then
                lcl_mmHg_Ht75 = value
            Else
                Throw New ArgumentException("Invalid 'mmHg_Ht75'")
            End If
        End Set
    End Property

    Public Property mmHg_Ht90 As Integer
        Get
            Return lcl_mmHg_Ht90
        End Get
        Set(value As Integer)
            If value >= 40 AndAlso value <= 170 Then
                lcl_mmHg_Ht90 = value
            Else
                Throw New ArgumentException("Invalid 'mmHg_Ht90'")
            End If
        End Set
    End Property

    Public Property mmHg_Ht95 As Integer
        Get
            Return lcl_mmHg_Ht95
        End Get
        Set(value As Integer)
            ' The mmHg setters check each column on its own, so nothing requires the values to
            ' rise or fall from Ht05 through Ht95.
            If value >= 40 AndAlso value <= 170 Then
                lcl_mmHg_Ht95 = value
            Else
                Throw New ArgumentException("Invalid 'mmHg_Ht95'")
            End If
        End Set
    End Property

End Class
