Imports System.Windows.Data
Imports System.Windows
Imports System.Globalization
Imports System.Windows.Controls

Namespace Converters
    ''' <summary>
    ''' Converts a visibility value, falling back to the parameter when the value is Visible (0)
    ''' </summary>
    Public Class VisibilityConverter
        Implements IValueConverter

#Region "Public Methods"

        ''' <summary>
        ''' Convert value.
        ''' </summary>
        ''' <param name="values">The values.</param>
        ''' <param name="targetType">Type of the target.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>A converted value.</returns>
        Public Function Convert(values As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

            ' Reads the Visibility as its numeric value: Visible is 0, Hidden 1, Collapsed 2.
            Dim currentVisibility As Byte = CByte(values)
            ' The parameter is cast on every call, not only when it is used. It must therefore be
            ' castable to Visibility even when value is Hidden or Collapsed.
            Dim parameterVisibility As Visibility = CType(parameter, Visibility)

            Dim result As Visibility = CType(currentVisibility, Visibility)
            ' Only Visible is replaced. For example, Visible with parameter Collapsed gives
            ' Collapsed, while Hidden (1) is returned as Hidden whatever the parameter.
            If currentVisibility = 0 Then
                result = parameterVisibility
            End If

            Return result

        End Function

        ''' <summary>
        ''' ConvertBack is not supported.
        ''' </summary>
        ''' <param name="value">The value.</param>
        ''' <param name="targetType">The target type.</param>
        ''' <param name="parameter">The parameter.</param>
        ''' <param name="culture">The culture.</param>
        ''' <returns>We will raise NotImplementedException.</returns>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

            Throw New NotImplementedException()
        End Function

#End Region ' Public Methods

    End Class
End Namespace
