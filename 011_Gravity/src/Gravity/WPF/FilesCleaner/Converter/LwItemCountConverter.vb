' Two one-way Boolean converters: one reports whether a numeric count is positive, the other
' whether a value's text is empty, as when no validation message is present.
Imports System.Globalization
Imports System.Windows.Data

Namespace Gravity.WPF.FilesCleaner.Converter

    Public Class LwItemCountConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' CInt accepts any convertible value; 0 or a negative count gives False, 3 gives True.
            Return (CInt(value) > 0)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class


    Public Class NotErrorInValidation
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' An empty message means no validation error, so the result is True; any text gives
            ' False.
            Return String.IsNullOrEmpty(value.ToString())
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
