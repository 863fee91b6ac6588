' Turns a selection count into a status message for display, and works one way only.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class ElementCountConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim val As Integer = CInt(value)
        ' Any count above zero yields a message with the count inserted, while zero or a negative
        ' count yields the fixed no-selection message.
        Return (IIf(val > 0, String.Format("{0} élément(s) sélectionné(s) pour la rotation...", val), "Aucun élément sélectionné..."))
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
