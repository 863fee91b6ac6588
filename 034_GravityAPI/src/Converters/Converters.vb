' Provides two WPF converters. The first maps an integer to a Boolean whose sense the parameter
' picks. The second lets several Boolean controls share one bound value, each control standing for
' the parameter it carries.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class TypeListExplorerConverter
  Implements IValueConverter

#Region "Méthodes"

  Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
    ' A missing parameter counts as False under CBool. In that case 0 gives True and 3 gives
    ' False, while parameter True reverses both results.
    If CBool(parameter) Then
      Return CInt(value) <> 0
    Else
      Return CInt(value) = 0
    End If
  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
    Throw New NotImplementedException
  End Function

#End Region

End Class

Public Class EnumRollingAngleConverter
  Implements IValueConverter

#Region "Methods"

  Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
    ' A control is checked when the bound value equals its parameter. The value must not be
    ' Nothing, because Equals is called on it.
    Return value.Equals(parameter)
  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
    ' Only a control turning on writes its parameter back. Unchecking returns DoNothing, so the
    ' source keeps the value set by the newly checked control.
    If CBool(value) Then
      Return parameter
    Else
      Return Binding.DoNothing
    End If
  End Function

#End Region

End Class
End Namespace
