' Maps a bound path to True when no file exists at it, for binding a missing-file flag;
' ConvertBack is not supported.
Option Compare Text

Imports System.Globalization
Imports System.IO
Imports System.Windows.Data

Namespace Gravity.WPF.RoutingPreference.Converter

    Public Class ExistFileConverter
        Implements IValueConverter
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim result As String = If(value Is Nothing, String.Empty, value.ToString)

            ' Nothing becomes an empty string above, so Nothing, empty text and a missing file all
            ' give True; an existing file gives False.
            Return Not File.Exists(result) Or result = String.Empty
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException
        End Function


    End Class
End Namespace
