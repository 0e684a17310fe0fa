Imports System.Windows.Data

''' <summary>
''' Resource convNonZero of VisitDtl.xaml: a measure of 0 (not taken) shows as a blank box.
''' </summary>
<ValueConversion(GetType(Object), GetType(String))>
Public Class NonZeroConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return MakeZeroBlank(value.ToString)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return ParseInt(If(value, "").ToString, 0)
    End Function
End Class
