Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
''' <summary>
''' Turns a selected-element count into a French status message for a WPF binding.
''' </summary>
Public Class ElementCountStatusConverter
  Implements IValueConverter

  Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
    ' CInt converts the bound value, so Nothing becomes 0 and shows the empty message, while a
    ' non-numeric value throws.
    Dim count As Integer = CInt(value)
    ' Zero or a negative count shows the empty-selection message. Example: 3 gives "3 élément(s)
    ' sélectionné(s) pour la rotation...".
    Return IIf(count > 0, String.Format("{0} élément(s) sélectionné(s) pour la rotation...", count), "Aucun élément sélectionné...")
  End Function

  Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
    ' Any binding that writes back to its source reaches this throw, so only one-way bindings can
    ' use this converter.
    Throw New NotImplementedException
  End Function
End Class
End Namespace
