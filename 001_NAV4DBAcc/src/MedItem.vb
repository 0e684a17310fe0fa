Option Compare Text

Imports System.Text
Imports System.Data.SqlClient


''' <summary>
''' One entry in the medication catalogue, keyed by Med_Key alone.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MedItem
    Implements IdbTable

    ''' <summary>
    ''' -1 marks a key that has not been set, and the Med_Key setter falls back to it as well, so a
    ''' fresh MedItem never collides with a real positive key.
    ''' </summary>
    Private lclMed_Key As Short = -1
    Private lclMed_Code As String = ""
    Private lclDescription As String = ""
    ''' <summary>
    ''' Prescription only ever holds 0, 1 or 2, because its setter maps any other value to 0; for
    ''' example, assigning 5 or -1 leaves it at 0.
    ''' </summary>
    Private lclPrescription As Short = 0
    Private lclPresentation_Order As Short = 0

    Public Property Description() As String
        Get
            Return lclDescription
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclDescription = ""
                Exit Property
            End If
            ' Spaces are removed before the length is counted, so padding never uses up the limit;
            ' a 70-character value keeps its first 64 characters.
            Value = Value.Trim
            ' Trimmed first, then cut to 64 characters.
            If Value.Length > 64 Then
                Value = Value.Substring(0, 64)
            End If
            lclDescription = Value
        End Set
    End Property
    Public Property Med_Code() As String
        Get
            Return lclMed_Code
        End Get
        Set(ByVal Value As String)
            If IsDBNull(Value) Then
                lclMed_Code = ""
                Exit Property
            End If
            ' The same trim-then-cut rule as Description applies here, so "  X1  " is stored as
            ' "X1".
            Value = Value.Trim
            ' Trimmed first, then cut to 50 characters.
            If Value.Length > 50 Then
                Value = Value.Substring(0, 50)
            End If
            lclMed_Code = Value
        End Set
    End Property
    Public Property Med_Key() As Short
        Get
            Return lclMed_Key
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclMed_Key = -1
            Else
                lclMed_Key = Value
            End If
        End Set
    End Property
    Public Property Prescription() As Short
        Get
            Return lclPrescription
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclPrescription = 0
            ElseIf Value >= 0 AndAlso Value <= 2 Then
                lclPrescription = Value
            Else
                lclPrescription = 0
            End If
        End Set
    End Property
    Public Property Presentation_Order() As Short
        Get
            Return lclPresentation_Order
        End Get
        Set(ByVal Value As Short)
            If IsDBNull(Value) Then
                lclPresentation_Order = 0
            Else
                lclPresentation_Order = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Five positional fields, so the getter and setter must keep the same order.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim r As New StringBuilder
            Dim d As String
            ' With "," the getter puts ", " between fields, so the output reads like "3, A1,
            ' Aspirin, 1, 2"; any other delimiter is placed between fields exactly as passed.
            If delim = "," Then
                d = delim & " "
            Else
                d = delim
            End If

            r.Append(Prep_Fld(Med_Key))
            r.Append(d & Prep_Fld(Med_Code))
            r.Append(d & Prep_Fld(Description))
            r.Append(d & Prep_Fld(Prescription))
            r.Append(d & Prep_Fld(Presentation_Order))

            Return r.ToString
        End Get
        Set(ByVal value As String)
            ' Convert.ToChar needs delim to be exactly one character, and Split gives one more
            ' element than there are delimiters in value, so four delimiters produce the five
            ' fields.
            Dim Flds() As String = value.Split(Convert.ToChar(delim))

            ' Input without exactly five fields is ignored and the current values stay.
            If Flds.GetUpperBound(0) = 4 Then
                ' Each parsed field goes through its property setter, so trimming, the length cuts
                ' and the Prescription range also apply to text read back in.
                Med_Key = UnPrep_FldS(Flds(0))
                Med_Code = UnPrep_FldC(Flds(1))
                Description = UnPrep_FldC(Flds(2))
                Prescription = UnPrep_FldS(Flds(3))
                Presentation_Order = UnPrep_FldS(Flds(4))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns only the SET and WHERE clauses. Med_Key identifies the row and is never updated.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim retval As New System.Text.StringBuilder

        ' Values pass through Prep_Fld, the same helper the Text getter uses, and the caller has
        ' to put the UPDATE keyword and the table name in front of this text.
        retval.Append(" SET Med_Code = " & Prep_Fld(Med_Code))
        retval.Append(", Description = " & Prep_Fld(Description))
        retval.Append(", Prescription = " & Prep_Fld(Prescription))
        retval.Append(", Presentation_Order = " & Prep_Fld(Presentation_Order))
        retval.Append(" WHERE Med_Key = " & Prep_Fld(Med_Key))

        Return retval.ToString
    End Function
    ''' <summary>
    ''' Reads by ordinal, so the query must return the columns in this order.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlClient.SqlDataReader) Implements IdbTable.FillSQL
            ' Assigning through the properties applies the same trimming, length and range rules
            ' to database values as to values set in code.
            Med_Key = CatchNullS(dr, 0)
            Med_Code = CatchNullC(dr, 1)
            Description = CatchNullC(dr, 2)
            Prescription = CatchNullS(dr, 3)
            Presentation_Order = CatchNullS(dr, 4)
    End Sub
    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData

    End Sub

End Class
