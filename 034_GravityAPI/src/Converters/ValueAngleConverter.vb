' Maps a value within a minimum–maximum range onto a 0 to 360 degree angle for a multi-binding,
' using MyHelper.GetAngle. Conversion back is not supported.
Imports System.Windows.Data
Imports System.Globalization

Namespace Converters
Public Class ValueAngleConverter
  Implements IMultiValueConverter

  Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

    ' The bindings supply value, minimum and maximum in that order. GetAngle takes value, maximum,
    ' minimum, so v2 is passed before v1. For example, 25 in the range 0 to 100 gives 90, and the
    ' maximum itself gives 359.999.
    Dim v0 As Double = CDbl(values(0))
    Dim v1 As Double = CDbl(values(1))
    Dim v2 As Double = CDbl(values(2))

    Return MyHelper.GetAngle(v0, v2, v1)

  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
    Throw New NotImplementedException
  End Function
End Class
End Namespace
