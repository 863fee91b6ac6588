' Holds two WPF visibility converters that turn on whether a Revit Connector is present. A control
' shows only while the connector is absent. The multi-value form also hides the control when a
' selection index is zero. Neither converter converts back.
Imports System.Windows
Imports System.Windows.Data
Imports Autodesk.Revit.DB
Imports System.Windows.Controls

Namespace Converters
Public Class ConnectorToVisibilityConverter
  Implements IValueConverter


  Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
    ' Hidden rather than Collapsed keeps the control's layout space reserved while it is not
    ' shown.
    Return IIf(value Is Nothing, System.Windows.Visibility.Visible, System.Windows.Visibility.Hidden)
  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
    Throw New NotImplementedException
  End Function
End Class

Public Class ObjectsToVisibilityConverter
  Implements IMultiValueConverter

  Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
    ' values(0) is a selection index and values(1) is a Connector or Nothing, so the bindings in
    ' the MultiBinding must be in this order. CType throws if values(1) holds some other type.
    Dim MyTypeSel As Integer = CInt(values(0))
    Dim MyConnector As Connector = CType(values(1), Connector)

    ' Selection 0 hides the control whatever the connector is. For example, selection 1 with no
    ' connector gives Visible, and selection 1 with a connector gives Hidden.
    If MyTypeSel = 0 Then
      Return System.Windows.Visibility.Hidden
    Else
      Return IIf(MyConnector Is Nothing, System.Windows.Visibility.Visible, System.Windows.Visibility.Hidden)
    End If
  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
    Throw New NotImplementedException
  End Function
End Class
End Namespace
