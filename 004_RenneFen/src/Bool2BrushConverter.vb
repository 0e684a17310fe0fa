' Maps a bound value and an optional converter parameter to a brush for display. A parameter of
' "Required", "Error" or "Red" picks that brush whatever the value is. Any other parameter inverts
' the value first. With no parameter, the value's own text picks the brush.
Option Compare Text
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media
Imports NAV4_DBAcc

<ValueConversion(GetType(Boolean), GetType(Brush))>
Public Class Bool2BrushConverter : Implements IValueConverter

    Public Property ConverterParameter As Object

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.Convert
        '***************************************************************************************
        'Convert incoming value ("True" or "False") to "Required", etc.
        '***************************************************************************************
        Dim lclttype As String

        ' Any other non-null parameter inverts the value. For example, value "True" with parameter
        ' "x" becomes False, which gives Transparent; any other value gives the scheme brush.
        If Not parameter Is Nothing Then
            lclttype = parameter.ToString()
            If lclttype.ToUpper = "REQUIRED" Then
                value = "Required"
            ElseIf lclttype.ToUpper = "ERROR" Then
                value = "Error"
            ElseIf lclttype.ToUpper = "RED" Then
                value = "Red"
            ElseIf value IsNot Nothing AndAlso value.ToString() = "True" Then
                value = False
            Else
                value = True
            End If
        End If

        ' Option Compare Text makes these string tests case-insensitive. Null, DBNull and any
        ' unmatched text fall back to the colour-scheme brush.
        If value Is Nothing OrElse IsDBNull(value) Then
            Return brush_ColorScheme
        ElseIf value.ToString = "Required" Then
            Return brush_Required
        ElseIf value.ToString = "Error" Then
            Return brush_Error
        ElseIf value.ToString = "Red" Then
            Return Brushes.Red
        ElseIf value.ToString = "False" Then
            Return Brushes.Transparent
        Else
            Return brush_ColorScheme     'Must return "color" to enable lookups
        End If

    End Function

    ''' <summary>
    ''' Binding back from a brush is unsupported, so the converter only works one-way.
    ''' </summary>
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack
        '***************************************************************************************

        Throw New NotSupportedException()

    End Function
End Class
