' Shows a number as degrees text with two decimals. It also reads such text back into a Double,
' with or without the trailing degree sign.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
Public Class ValueTextConverter
  Implements IValueConverter

  Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
    Dim angle As Double = CDbl(value)
    ' For example, 45 becomes "45.00°". The decimal separator comes from the current thread
    ' culture, not from the binding's culture argument.
    Return String.Format("{0:F2}°", angle)
  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
    Dim text As String = TryCast(value, String)

    If text.EndsWith("°") Then text = text.Substring(0, text.Length - 1)

    Dim number As Double
    ' Text that does not parse gives UnsetValue, so the binding leaves the source unchanged.
    ' TryParse also follows the current culture.
    If Double.TryParse(text, number) Then
      Return number
    Else
      Return DependencyProperty.UnsetValue
    End If
  End Function
End Class
End Namespace
