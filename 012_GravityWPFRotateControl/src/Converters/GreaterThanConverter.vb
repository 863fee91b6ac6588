' Binding converter that yields True when the bound number is greater than the number given as the
' converter parameter.
Imports System.Globalization
Imports System.Windows.Data
Namespace Converters
    Public Class GreaterThanConverter
        Implements System.Windows.Data.IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' The parameter must be a numeric string; with parameter "3", a value of 5 gives True
            ' and a value of 3 gives False.
            Return CDbl(value) > Double.Parse(TryCast(parameter, String))
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
