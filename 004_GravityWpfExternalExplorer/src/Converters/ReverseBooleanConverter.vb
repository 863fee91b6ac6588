' Negates a Boolean in both directions, so a two-way binding stays consistent; CBool turns Nothing
' into False, which gives True.
Imports System.Windows.Data

Namespace Converters
Public Class ReverseBooleanConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Return Not CBool(value)
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Mirrors Convert, because negation is its own inverse.
        Return Not CBool(value)
    End Function
End Class
End Namespace
