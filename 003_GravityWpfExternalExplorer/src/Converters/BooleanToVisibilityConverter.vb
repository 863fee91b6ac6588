' Maps a bound Boolean to a Visibility for one-way bindings; False gives Hidden, which still
' reserves the element's layout space, rather than Collapsed.
Imports System.Windows.Data
Imports System.Globalization
Imports System.Windows

Namespace Converters
    ''' <summary>
    ''' Convertis en visibilité ou pas
    ''' </summary>
    Public Class BooleanToVisibilityConverter
        Implements IValueConverter

        Public Function Convert(values As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' IIf evaluates both branches and returns a boxed Visibility; a string such as "True"
            ' converts, but a value CBool cannot convert throws InvalidCastException.
            Return IIf(CBool(values), Visibility.Visible, Visibility.Hidden)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
