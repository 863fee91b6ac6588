' Combines three bound numbers into one value computed by MyHelper.GetAngle; the inputs come in
' this order: current position, minimum, maximum. ConvertBack throws, so only one-way
' multi-bindings work.
Imports System.Windows.Data
Imports System.Globalization

Namespace Gravity.WPF.Converters
Public Class ValueAngleConverter

    Implements IMultiValueConverter

    Public Function Convert(values As Object(), targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

        Dim CurrentPosition = CDbl(values(0))
        Dim minimum = CDbl(values(1))
        Dim maximum = CDbl(values(2))

        ' GetAngle takes the maximum before the minimum, the reverse of the order they arrive in
        ' values.
        Return MyHelper.GetAngle(CurrentPosition, maximum, minimum)

    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function

End Class
End Namespace
