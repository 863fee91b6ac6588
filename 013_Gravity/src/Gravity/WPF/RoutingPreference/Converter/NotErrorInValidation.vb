Imports System.Globalization
Imports System.Windows.Data

Namespace Gravity.WPF.RoutingPreference.Converter
Public Class NotErrorInValidation
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.Convert

        ' Returns True when the bound value's text is empty, the inverse of
        ' IsNullOrEmptyConverter.
        Return String.IsNullOrEmpty(value.ToString())

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function
End Class
End Namespace
