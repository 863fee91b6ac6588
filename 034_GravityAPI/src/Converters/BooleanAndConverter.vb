' Combines several bound values into one Boolean for a WPF multi-binding. The result is True when
' every convertible value converts to True. Binding back to the sources is refused.
Imports System.Windows.Data
Imports System.Globalization
Imports System

Namespace Converters
Public Class BooleanAndConverter
  Implements IMultiValueConverter
  Public Function Convert(values() As Object, targetType As Type, ByVal parameter As Object,
              culture As CultureInfo) As Object _
              Implements IMultiValueConverter.Convert

    ' Values that are not IConvertible, such as Nothing, are skipped, so an empty set gives True.
    ' A string other than "True" or "False" throws in ToBoolean.
    Return values.OfType(Of IConvertible)().All(Function(value) System.Convert.ToBoolean(value))

  End Function

  Public Function ConvertBack(value As Object, targetTypes() As Type, ByVal parameter As Object,
                  culture As CultureInfo) As Object() _
                  Implements IMultiValueConverter.ConvertBack

    Throw New NotSupportedException()

  End Function
End Class
End Namespace
