' Three one-way converters turn a bound value into an image location by passing its text to
' ImageFilePathProvider: a local URI, a local path, or a localized URI. Each one calls the
' provider and returns DependencyProperty.UnsetValue on any exception. WPF then uses the binding's
' FallbackValue or the property default instead of failing. Each ConvertBack returns Nothing, so
' nothing is written back to the source.
Imports System.Windows
Imports System.Windows.Data
Imports Gravity.Wpf.ExternalExplorer.Shared.DataProviders

Namespace Converters
Public Class GetImageConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Try
            ' A null value throws on ToString and is caught below, so an unbound or empty source
            ' also ends as UnsetValue.
            Return ImageFilePathProvider.GetImageLocalUri(value.ToString())
        Catch
            Return DependencyProperty.UnsetValue
        End Try
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Nothing
    End Function
End Class

Public Class GetImagePathConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Try
            ' Works like GetImageConverter, but yields the local file path rather than a URI.
            Return ImageFilePathProvider.GetImageLocalPath(value.ToString())
        Catch
            Return DependencyProperty.UnsetValue
        End Try
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Nothing
    End Function
End Class
Public Class GetLocalizedImagePathConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Try
            Return ImageFilePathProvider.GetLocalizedImageUri(value.ToString())
        Catch
            Return DependencyProperty.UnsetValue
        End Try
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Nothing
    End Function
End Class
End Namespace
