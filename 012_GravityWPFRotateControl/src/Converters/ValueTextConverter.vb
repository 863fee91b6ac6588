' Shows an angle as text with two decimals and a degree sign, and parses edited text back into a
' number.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
Public Class ValueTextConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim _Value As Double = CType(value, Double)
        ' A value of 45 becomes "45.00°", using the decimal separator of the current culture.
        Return String.Format("{0:F2}°", _Value)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Dim s As String = TryCast(value, String)
        If s.EndsWith("°") Then
            s = s.Substring(0, s.Length - 1)
        End If
        Dim val As Double
        ' Text that fails to parse returns UnsetValue, so no number is written back to the source.
        If Double.TryParse(s, val) Then

            Return val
        Else
            Return DependencyProperty.UnsetValue
        End If
    End Function
End Class
End Namespace
