' WPF binding converter between an integer grade and its display text: Convert passes numeric
' values to Convert_Grade and shows "???" for anything else, while ConvertBack hands the value's
' text to Convert_Grade and returns -9 for a database null.
Imports NAV4_DBAcc.SharedFns
Imports System.Windows.Data
<ValueConversion(GetType(Int32), GetType(String))>
Public Class GradeConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert

        If IsNumeric(value) Then
            Convert = Convert_Grade(CInt(value))
        Else
            Convert = "???"
        End If

    End Function


    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        If IsDBNull(value) = False Then
            Return Convert_Grade(value.ToString)
        Else
            Return -9
        End If
    End Function
End Class
