' Returns True when the bound value's text is non-empty and False when it is empty.
Imports System.Globalization
Imports System.Windows.Data

Namespace Gravity.WPF.RoutingPreference.Converter
Public Class IsNullOrEmptyConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.Convert
        ' ToString is called directly, so value must not be Nothing.
        Return Not String.IsNullOrEmpty(value.ToString())
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack

        Throw New NotImplementedException()
    End Function
End Class
End Namespace
