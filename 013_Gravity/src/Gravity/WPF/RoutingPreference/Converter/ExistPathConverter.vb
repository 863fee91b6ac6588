' Returns True when the bound value's text does not name an existing directory, so a missing
' folder can be flagged in the view.
Option Compare Text

Imports System.Globalization
Imports System.IO
Imports System.Windows.Data

Namespace Gravity.WPF.RoutingPreference.Converter
Public Class ExistPathConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.Convert

        ' Unlike the file converter, Nothing is not mapped to empty text here, so value must not
        ' be Nothing.
        Dim result As String = value.ToString

        Return Not Directory.Exists(result) Or result = String.Empty

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack

        Throw New NotImplementedException
    End Function


End Class
End Namespace
