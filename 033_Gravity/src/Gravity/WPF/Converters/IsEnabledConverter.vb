' A multi-binding converter that yields True when the first bound value is false or the second is
' true. Converting back is not supported.
Imports System.Globalization
Imports System.Windows.Data

Namespace Gravity.WPF.Converters
Public Class IsEnabledConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' Both values must convert to Boolean; for example, (True, False) gives False and every
        ' other pair gives True.
        Dim lhs As Boolean = Not CBool(values(0))
        Dim rhs As Boolean = CBool(values(1))
        Return lhs Or rhs
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
