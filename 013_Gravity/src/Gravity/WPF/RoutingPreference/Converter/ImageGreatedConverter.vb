' Returns a gray copy of a bound BitmapSource by passing it to ImageExtension.ToGrayedSource.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media.Imaging
Imports Gravity.WPF.RoutingPreference.Extension

Namespace Gravity.WPF.RoutingPreference.Converter
Public Class ImageGreatedConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.Convert

        ' DirectCast throws for values that are not a BitmapSource, and a Nothing value reaches
        ' ToGrayedSource, which reads its Format.
        Return ImageExtension.ToGrayedSource(DirectCast(value, BitmapSource))

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function
End Class
End Namespace
