Imports System.Windows.Data
Imports System.Globalization

Namespace Gravity.WPF.Converters
Public Class ValueAngleConverter

    Implements IMultiValueConverter

    ''' <summary>
    ''' Expects at least three values convertible to Double. Note that values(2) is passed to
    ''' GetAngle before values(1).
    ''' </summary>
    Public Function Convert(values As Object(), targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

        Dim CurrentPosition = CDbl(values(0))
        Dim Value1 = CDbl(values(1))
        Dim Value2 = CDbl(values(2))

        Return MyHelper.GetAngle(CurrentPosition, Value2, Value1)

    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack

        Throw New NotImplementedException

    End Function

End Class
End Namespace
