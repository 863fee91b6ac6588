Imports System.Windows.Data
Imports System.Globalization

Namespace Converters
    Public Class ItemsCountConverter
        Implements IValueConverter

        ''' <summary>
        ''' Convert value.
        ''' </summary>
        ''' <param name="value">The value.</param>
        ''' <param name="targetType">Type of the target.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>A converted value.</returns>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
            Implements IValueConverter.Convert

            ' CInt(Nothing) is 0, so Nothing gives False, as do negative counts. CInt rounds half
            ' to even: 0.5 gives 0 (False) and 0.6 gives 1 (True). UnsetValue throws
            ' InvalidCastException.
            Dim count As Integer = CInt(value)
            ' True means at least one item.
            Return count > 0
        End Function

        ''' <summary>
        ''' ConvertBack is not supported.
        ''' </summary>
        ''' <param name="value">The value.</param>
        ''' <param name="targetType">The target type.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>We will raise NotImplementedException.</returns>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
            Implements IValueConverter.ConvertBack

            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
