' Turns an element count into an enabled flag. The flag is True when the count is positive and is
' inverted when the binding parameter is True.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class ElementCountEnabledConverter
  Implements IValueConverter

  Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
    Dim count As Integer = CInt(value)

    ' A missing parameter and a False parameter give the same result. Count 0 gives False, but
    ' gives True with parameter True. Negative counts behave like zero.
    If parameter Is Nothing Then
      Return IIf(count > 0, True, False)
    Else
      If CBool(parameter) Then
        Return IIf(count > 0, False, True)
      Else
        Return IIf(count > 0, True, False)
      End If
    End If

  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
    Throw New NotImplementedException
  End Function
End Class
End Namespace
