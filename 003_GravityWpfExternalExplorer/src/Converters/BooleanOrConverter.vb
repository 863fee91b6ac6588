Imports System.Windows.Data
Imports System.Globalization

Namespace Converters
    ''' <summary>
    ''' Multi-binding OR over the bound values. An empty list gives False.
    ''' </summary>
    Public Class BooleanOrConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Convert value.
        ''' </summary>
        ''' <param name="values">The values.</param>
        ''' <param name="targetType">Type of the target.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>A converted value.</returns>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            For Each value As Object In values

                ' The TypeOf test comes first, so only real Boolean True counts. UnsetValue,
                ' Nothing and strings such as "True" are ignored rather than converted.
                If TypeOf value Is Boolean AndAlso CBool(value) Then
                    Return True
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' ConvertBack is not supported.
        ''' </summary>
        ''' <param name="value">The value.</param>
        ''' <param name="targetTypes">The target types.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>We will raise NotSupportedException.</returns>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack

            Throw New NotSupportedException("BooleanOrConverter is a OneWay converter.")
        End Function
    End Class
End Namespace
