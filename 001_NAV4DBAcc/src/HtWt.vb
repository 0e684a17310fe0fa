' Holds one row of gender, age, measure type, percentile and value, and implements IdbTable for
' it. FillSQL loads the row from a SqlDataReader, BuildUpdateStatement renders an UPDATE's SET and
' WHERE part keyed on the first four fields, and Text converts the row to and from a delimited
' line. FillSQL and Text both use the same five-field order.
Option Compare Text

<System.Runtime.InteropServices.ComVisible(False)>
Public Class HtWt
    Implements IdbTable

    ''' <summary>
    ''' These fields stay as empty strings and zeros until a setter or FillSQL assigns them.
    ''' </summary>
    Private lclGender As String = ""
    Private lclAge As Short = 0
    Private lclMeasure_Type As String = ""
    Private lclPercentile As Short = 0
    Private lclValue As Double = 0.0


    Public Property Age As Short
        Get
            Return (Me.lclAge)
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                Me.lclAge = 0
            Else
                Me.lclAge = value
            End If
        End Set
    End Property

    Public Property Gender As String
        Get
            Return (Me.lclGender)
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                Me.lclGender = ""
            Else
                ' Only the first character of the trimmed value is kept, so " Male " is stored as
                ' "M".
                value = value.Trim
                If value.Length > 1 Then value = value.Substring(0, 1)
                Me.lclGender = value
            End If
        End Set
    End Property

    Public Property Measure_Type As String
        Get
            Return (Me.lclMeasure_Type)
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                Me.lclMeasure_Type = ""
            Else
                ' Trimmed and cut to one character, like Gender.
                value = value.Trim
                If value.Length > 1 Then value = value.Substring(0, 1)
                Me.lclMeasure_Type = value
            End If
        End Set
    End Property

    Public Property Percentile As Short
        Get
            Return (Me.lclPercentile)
        End Get
        Set(value As Short)
            If IsDBNull(value) Then
                Me.lclPercentile = 0
            Else
                Me.lclPercentile = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' The getter formats each field with GenDB.Prep_Fld and joins them with delim, adding a space
    ''' after a comma, so "," produces fields separated by ", ".
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim dataData As New System.Text.StringBuilder
            Dim dlm As String

            If delim = "," Then
                dlm = delim & " "
            Else
                dlm = delim
            End If

            dataData.Append(GenDB.Prep_Fld(Me.Gender))
            dataData.Append(dlm & GenDB.Prep_Fld(Me.Age))
            dataData.Append(dlm & GenDB.Prep_Fld(Me.Measure_Type))
            dataData.Append(dlm & GenDB.Prep_Fld(Me.Percentile))
            dataData.Append(dlm & GenDB.Prep_Fld(Me.Value))

            Return dataData.ToString
        End Get
        Set(ByVal NewData As String)
            Dim data() As String
            ' Convert.ToChar needs delim to be exactly one character. Only a line that splits into
            ' exactly five parts is applied; any other count leaves every field unchanged.
            data = NewData.Split(System.Convert.ToChar(delim))
            If data.GetUpperBound(0) = 4 Then
                Me.Gender = GenDB.UnPrep_FldC(data(0))
                Me.Age = GenDB.UnPrep_FldS(data(1))
                Me.Measure_Type = GenDB.UnPrep_FldC(data(2))
                Me.Percentile = GenDB.UnPrep_FldS(data(3))
                Me.Value = GenDB.UnPrep_FldR(data(4))
            End If
        End Set
    End Property

    Public Property Value As Double
        Get
            Return (Me.lclValue)
        End Get
        Set(value As Double)
            If IsDBNull(value) Then
                Me.lclValue = 0.0
            Else
                Me.lclValue = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns only the SET and WHERE clauses, so the caller must supply UPDATE and the table name.
    ''' Value is the only column changed; gender, age, measure type and percentile pick the row.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim sUpdate As New System.Text.StringBuilder

        sUpdate.Append(" SET Value = " & GenDB.Prep_Fld(Value))
        sUpdate.Append(" WHERE Gender = " & GenDB.Prep_Fld(Gender))
        sUpdate.Append(" AND Age = " & GenDB.Prep_Fld(Age))
        sUpdate.Append(" AND Measure_Type = " & GenDB.Prep_Fld(Measure_Type))
        sUpdate.Append(" AND Percentile = " & GenDB.Prep_Fld(Percentile))
        Return sUpdate.ToString
    End Function

    ''' <summary>
    ''' Reads columns by position 0 to 4, so the query behind the reader must return gender, age,
    ''' measure type, percentile and value in that order.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL

        Gender = GenDB.CatchNullC(dr, 0)
        Age = GenDB.CatchNullS(dr, 1)
        Measure_Type = GenDB.CatchNullC(dr, 2)
        Percentile = GenDB.CatchNullS(dr, 3)
        Value = GenDB.CatchNullR(dr, 4)

    End Sub

    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

    End Sub

End Class
