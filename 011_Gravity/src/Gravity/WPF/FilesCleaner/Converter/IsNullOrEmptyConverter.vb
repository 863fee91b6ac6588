' Turns a bound value into True when its text is non-empty and False when empty, the inverse of
' what String.IsNullOrEmpty reports; converting back is not supported.
Imports System.Globalization
Imports System.Windows.Data

Namespace Gravity.WPF.FilesCleaner.Converter
    Public Class IsNullOrEmptyConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' The value must not be Nothing, since ToString is called on it first.
            Return Not String.IsNullOrEmpty(value.ToString)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
