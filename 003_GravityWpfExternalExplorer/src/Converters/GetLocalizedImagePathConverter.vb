Imports Gravity.Wpf.External.Explorer.Shared.DataProviders
Imports System.Globalization

Namespace Converters
    ''' <summary>
    ''' Convertis le titre en URI d'image source localisée
    ''' </summary>
    Public Class GetLocalizedImagePathConverter
        Implements System.Windows.Data.IValueConverter

        ''' <summary>
        ''' Modifies the source data before passing it to the target for display in the UI.
        ''' </summary>
        ''' <param name="value">The source data being passed to the target.</param>
        ''' <param name="targetType">The type of to convert to.</param>
        ''' <param name="parameter">An optional parameter to be used in the converter logic.</param>
        ''' <param name="culture">The culture of the converter.</param>
        ''' <returns>
        ''' The value to be passed to the target dependency property.
        ''' </returns>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' Exceptions from the lookup, and a Nothing value, yield UnsetValue. The target then
            ' falls back to its FallbackValue or default instead of showing a broken image.
            Try

                ' Uses GetLocalizedImageUri, so the result is whatever that provider returns for
                ' the value's text. It is not the plain image URI or path used by the sibling
                ' converters.
                Return ImageFilePathProvider.GetLocalizedImageUri(value.ToString())
            Catch ex As Exception
                Return System.Windows.DependencyProperty.UnsetValue
            End Try
        End Function

        ''' <summary>
        ''' Modifies the target data before passing it to the source object.  This method is called only in TwoWay bindings.
        ''' </summary>
        ''' <param name="value">The target data being passed to the source.</param>
        ''' <param name="targetType">The type of to convert to.</param>
        ''' <param name="parameter">An optional parameter to be used in the converter logic.</param>
        ''' <param name="culture">The culture of the converter.</param>
        ''' <returns>
        ''' The value to be passed to the source object.
        ''' </returns>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            ' One-way only. Any write-back yields Nothing.
            Return Nothing
        End Function
    End Class
End Namespace
