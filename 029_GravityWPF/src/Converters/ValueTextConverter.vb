' Formats a number as text with two decimals and a degree sign, and parses such text back, so a
' two-way binding works.
Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization

Namespace Gravity.WPF.Converters
Public Class ValueTextConverter

    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        Dim d = CDbl(value)
        ' Uses the current culture, so 12.5 shows as "12.50°" where the decimal separator is a
        ' period.
        Return String.Format("{0:F2}°", d)

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Dim str = TryCast(value, String)

        If (str.EndsWith("°")) Then

            str = str.Substring(0, str.Length - 1)

        End If

        Dim d As Double

        If Double.TryParse(str, d) Then

            Return d

        Else

            ' UnsetValue tells the binding there is nothing to write, so text that still fails to
            ' parse after one trailing degree sign is removed leaves the source unchanged.
            Return DependencyProperty.UnsetValue

        End If

    End Function

End Class
End Namespace
