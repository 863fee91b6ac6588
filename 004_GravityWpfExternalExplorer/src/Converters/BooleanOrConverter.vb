' Reduces several bound values to one Boolean that is True as soon as any value is a Boolean True,
' for one-way multi-bindings only.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class BooleanOrConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim result = False
        For Each item In values
            ' Non-Boolean entries such as DependencyProperty.UnsetValue are skipped, and an empty
            ' array leaves the result False.
            If TypeOf item Is Boolean AndAlso CBool(item) Then
                result = True
                Exit For
            End If
        Next
        Return result
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException("BooleanOrConverter is a OneWay converter.")
    End Function
End Class
End Namespace
