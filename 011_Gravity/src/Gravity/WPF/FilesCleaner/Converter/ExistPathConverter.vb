' Converts a bound path into True when it is empty or names no existing directory, and False
' otherwise; converting back yields DependencyProperty.UnsetValue, so the source value is left
' unchanged.
Option Compare Text

Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Gravity.WPF.FilesCleaner.Converter

    Public Class ExistPathConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim Path = value.ToString()

            ' Or evaluates both sides; an empty path also fails Directory.Exists, so it yields
            ' True either way.
            Return IO.Directory.Exists(Path) = False Or Path = String.Empty
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class

End Namespace
