' Negates a Boolean in both directions, so a two-way binding round-trips: True shows as False and
' False written back becomes True.
Imports System.Globalization
Imports System.Windows.Data

Namespace Gravity.WPF.RoutingPreference.Converter

Public Class ReverseBooleanConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.Convert
        ' CBool turns Nothing into False, so Nothing converts to True.
        Return Not CBool(value)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack
        Return Not CBool(value)
    End Function

End Class
End Namespace
