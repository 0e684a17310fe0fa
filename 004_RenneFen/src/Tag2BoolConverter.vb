Imports System.Windows.Data


<ValueConversion(GetType(Object), GetType(Boolean))>
Public Class Tag2BoolConverter
    Implements IValueConverter

    ''' <summary>
    ''' Nothing is treated like DBNull, and any other value is judged by its ToString text, so both
    ''' a Boolean True and the string "TRUE" give True.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' DBNull gives False. Only text equal to "True", ignoring case, gives True.
        If IsDBNull(value) OrElse value Is Nothing Then
            Return False
        ElseIf String.Compare(value.ToString, "True", StringComparison.InvariantCultureIgnoreCase) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes back the string "True" or "False", which Convert reads again as the same Boolean.
    ''' Values other than DBNull go through CBool, so text such as "yes" raises an
    ''' InvalidCastException.
    ''' </summary>
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        If IsDBNull(value) Then
            Return "False"
        ElseIf CBool(value) Then
            Return "True"
        Else
            Return "False"
        End If
    End Function

    Public Property ConverterParameter As Object

End Class
