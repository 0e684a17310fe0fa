' Three one-way WPF value converters used by XAML bindings: two turn a Boolean-like value into a
' Visibility or a FontWeight, and one hides zero numbers. The two Boolean converters share the
' same logic: any non-null ConverterParameter inverts the input first, and then only a value whose
' text equals "True" gives the positive result. Option Compare Text makes that "=" test ignore
' case, so "true" and "TRUE" also count. ConvertBack throws in every converter, so bindings that
' use them must not write back to the source.
Option Compare Text
Option Explicit On
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Data
Imports DorvaLor
Imports NAV4_DBAcc


''' <summary>
''' Visible for a true value, Collapsed for false, Nothing or DBNull; any non-null converter
''' parameter flips the result.
''' </summary>
<ValueConversion(GetType(Boolean), GetType(Visibility))>
Public Class Bool2VisibilityConverter
    Implements IValueConverter
    Function Convert(ByVal value As Object, ByVal targettype As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' The parameter's content is never read, so even "False" as a parameter inverts. After
        ' inversion, Nothing, DBNull and any text other than "True" all become True, so they show
        ' as Visible.
        If parameter IsNot Nothing Then
            If value IsNot Nothing AndAlso value.ToString = "True" Then
                value = False
            Else
                value = True
            End If
        End If
        ' DBNull.ToString is an empty string, so this branch gives the same Collapsed result as
        ' the plain False path.
        If Not IsDBNull(value) Then
            If value IsNot Nothing AndAlso value.ToString = "True" Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If
        Else
            Return Visibility.Collapsed
        End If
    End Function

    ''' <summary>
    ''' A target-to-source update throws NotSupportedException, so the binding must be OneWay.
    ''' </summary>
    Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

    Public Property ConverterParameter() As Object
End Class


''' <summary>
''' Same rules as Bool2VisibilityConverter, but the result is Bold or Normal, so a parameter gives
''' Normal for "True" and Bold for everything else.
''' </summary>
<ValueConversion(GetType(Boolean), GetType(FontWeight))>
Public Class Bool2BoldConverter
    Implements IValueConverter
    Function Convert(ByVal value As Object, ByVal targettype As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If parameter IsNot Nothing Then
            If value IsNot Nothing AndAlso value.ToString = "True" Then
                value = False
            Else
                value = True
            End If
        End If
        If Not IsDBNull(value) Then
            If value IsNot Nothing AndAlso value.ToString = "True" Then
                Return FontWeights.Bold
            Else
                Return FontWeights.Normal
            End If
        Else
            Return FontWeights.Normal
        End If
    End Function

    Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

    Public Property ConverterParameter() As Object
End Class

''' <summary>
''' Shows a number, and nothing for 0 or no value (convNonZero, VisitDtl's measures).
''' </summary>
<ValueConversion(GetType(Object), GetType(String))>
Public Class NonZeroConverter
    Implements IValueConverter

    ''' <summary>
    ''' Val reads only a leading number, so "0.00" and "abc" both give "" while "3 kg" shows
    ''' unchanged as "3 kg".
    ''' </summary>
    Function Convert(ByVal value As Object, ByVal targettype As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If value Is Nothing OrElse Val(value.ToString) = 0 Then Return ""
        Return value.ToString
    End Function

    Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
