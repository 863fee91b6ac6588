Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization
Imports System.IO

Namespace Converters
    ''' <summary>
    ''' Checks that every given path is an existing folder
    ''' </summary>
    Public Class IsPathsValidMultiConverter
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

            ' Starts True, so an empty list, or one holding only UnsetValue entries, counts as
            ' valid.
            Dim IsValid As Boolean = True
            For Each value As Object In values
                ' UnsetValue entries, from bindings not yet resolved, are skipped rather than
                ' treated as missing folders. A Nothing entry is not skipped and makes the result
                ' False.
                If Not value Is DependencyProperty.UnsetValue Then
                    ' The loop does not stop at the first failure, so every path is probed on each
                    ' call.
                    If Not Directory.Exists(CStr(value)) Then
                        IsValid = False
                    End If
                End If
            Next
            Return IsValid
        End Function

        ''' <summary>
        ''' ConvertBack is not supported.
        ''' </summary>
        ''' <param name="value">The value.</param>
        ''' <param name="targetTypes">The target types.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>Nothing.</returns>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack

            Return Nothing
        End Function
    End Class
End Namespace
