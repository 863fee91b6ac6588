' Multi-binding converter that maps a value within a minimum-maximum range to a dial angle in
' degrees by delegating to MyHelper.GetAngle.
Imports System.Globalization
Imports System.Windows.Data
Namespace Converters
Public Class ValueAngleConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' The bindings must supply value, maximum and minimum in that order, and each must be
        ' convertible to Double.
        Dim Value As Double = CDbl(values(0))
        Dim maximum As Double = CDbl(values(1))
        Dim minimum As Double = CDbl(values(2))
        Return MyHelper.GetAngle(Value, minimum, maximum)
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
